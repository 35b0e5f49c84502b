' Shows a picture for one item code and lets the user import a new one. ShowForm reads the image
' folder from the saved settings, loads the item code's .jpg if it exists, and opens the form
' modally. The folder button stores the chosen folder under the same settings keys, so later calls
' find it. Importing an image shows it, resizes it to 800 pixels wide, and writes it over the item
' code's file. A one-second timer keeps a clock label up to date.
Imports Adodb
Imports System
Imports System.IO
Imports System.Drawing
Imports System.Drawing.Imaging

Public Class fmItemImg

    Private Sub initForm()

        ' Any error is passed to ErrorProc, and the routine then resumes at the next line.
        On Error GoTo Err_Handler

        Dim tip As New ToolTip

        tip.SetToolTip(lblProgID, App.UpdateDate)
        Me.Top = 0
        Me.Left = 0
        Me.Cursor = Cursors.WaitCursor
        Timer1.Interval = 1000
        Timer1.Enabled = True
        initCaption(Me, False)
        Me.Text = ""
        lblProgID.Text = App.EXEName
        lblDate.Text = Format(Now(), "yyyy-MM-dd")

        Me.Cursor = Cursors.Default

Ext_Handler:
        On Error Resume Next

        Exit Sub

Err_Handler:
        ErrorProc("InitForm:")
        Resume Next

    End Sub
    ''' <summary>
    ''' The image file is looked for as the trimmed item code plus .jpg inside the saved folder. The
    ''' call returns only when the modal dialog closes.
    ''' </summary>
    Public Function ShowForm(ByVal psItemName As String, ByVal psItemCode As String) As Boolean

        On Error GoTo Err_Handler
        ShowForm = False

        Dim lsFileName As String
        lblTitle.Text = psItemName
        txtItemCode.Text = psItemCode
        txtImageDir.Text = GetSetting("AP7", "AP103", "ImageDir", "")
        lsFileName = AddBackslash(txtImageDir.Text, "\") & Trim(txtItemCode.Text) & ".jpg"
        Dim prevImg As Image = picImage.Image
        If IO.File.Exists(lsFileName) Then
            Dim img As System.Drawing.Image = bmBase.LoadImageFromFile(lsFileName)
            picImage.Image = img
        Else
            picImage.Image = Nothing
        End If
        ' The previous image is disposed only after the PictureBox stops using it. This way the
        ' control never holds a disposed image.
        If prevImg IsNot Nothing Then prevImg.Dispose()
        Me.ShowDialog()
        ShowForm = True
Ext_Handler:
        On Error Resume Next
        Exit Function
Err_Handler:
        ErrorProc("ShowForm")
        Resume Next

    End Function

    Private Sub fmBlank_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        InitForm()
    End Sub

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Dim s As String
        s = Format(Now(), "HH:mm:ss")
        lblMode.Text = s
    End Sub

    Private Sub cmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdExit.Click
        ' Hiding the form, instead of closing it, ends ShowDialog and lets the same instance be
        ' shown again.
        Me.Hide()
    End Sub

    Private Sub cmdSelectDir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSelectDir.Click
        Dim dialog As New FolderBrowserDialog()
        Dim result As DialogResult = dialog.ShowDialog()
        If result = Windows.Forms.DialogResult.OK Then
            txtImageDir.Text = dialog.SelectedPath
            SaveSetting("AP7", "AP103", "ImageDir", dialog.SelectedPath)
        End If

    End Sub

    Private Sub cmdSelectImage_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSelectImage.Click
        On Error GoTo Err_Handler
        Dim sMsg As String
        ' The item code, the folder setting and the folder's existence are checked in that order.
        ' The file dialog opens only after all three pass.
        If txtItemCode.Text = "" Then
            sMsg = bmBase._T("請先設定代碼", "")
            frmSure.ShowMsg(sMsg, "", False)
            Exit Sub
        End If
        If txtImageDir.Text = "" Then
            sMsg = bmBase._T("請先選擇圖檔存放目錄", "")
            frmSure.ShowMsg(sMsg, "", False)
            Exit Sub
        End If
        If Not DirExists(txtImageDir.Text) Then
            sMsg = bmBase._T("圖檔存放目錄不存在", "")
            frmSure.ShowMsg(sMsg, "", False)
            Exit Sub
        End If

        Dim fd As OpenFileDialog = New OpenFileDialog()
        Dim strFileName As String

        fd.InitialDirectory = "C:\"
        fd.Filter = bmBase._T("菜式圖檔 (*.jpg)|*.jpg", "")
        If fd.ShowDialog(Me) = DialogResult.OK Then
            Dim oldbit As Image
            Dim iViewHt As Integer, iViewWd As Integer
            Dim tmpImg As Bitmap
            Dim sNewFileName As String
            strFileName = fd.FileName
            oldbit = bmBase.LoadImageFromFile(strFileName)
            Dim prevImg As Image = picImage.Image
            picImage.Image = oldbit
            If prevImg IsNot Nothing Then prevImg.Dispose()
            Dim tmpFormat As ImageFormat = oldbit.RawFormat
            iViewWd = 800
            ' CDbl makes this floating-point division, so the aspect ratio is kept. For example,
            ' 1600x1200 becomes 800/1600*1200 = 600 high.
            iViewHt = CInt(CDbl(iViewWd) / oldbit.Width * oldbit.Height)
            tmpImg = New Bitmap(oldbit, iViewWd, iViewHt)
            sNewFileName = AddBackslash(txtImageDir.Text, "\") & Trim(txtItemCode.Text) & ".jpg"
            ' Any existing image for this code is deleted before saving, so it is replaced.
            If File.Exists(sNewFileName) Then
                '檔案存在就刪除它  
                File.Delete(sNewFileName)
            End If
            tmpImg.Save(sNewFileName, tmpFormat)
            tmpImg.Dispose()
        End If
Ext_Handler:
        On Error Resume Next
        Exit Sub
Err_Handler:
        ErrorProc("cmdSelectImage_Click")
        ' After an error, the remaining import steps are skipped.
        Resume Ext_Handler
    End Sub

End Class
