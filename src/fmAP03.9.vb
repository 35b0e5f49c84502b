' Sets up the order screen: the pay-item buttons, the menu panels, the default table name, the
' customer display and the weighing scale. DispPayItem fills the pay-item buttons page by page
' from MENUITEM rows. When more rows exist than buttons, the last button becomes a "下一頁" (next
' page) button whose Tag carries the ItemNo to start the next page from. initMenuDisp sizes the
' panels, builds the buttons, shows the menu types and builds the pay-item buttons. The port
' routines open each serial port only as a test, then close it again. Every routine sends errors
' to ErrorProc with its own tag and then exits.
Imports C1.Win.C1FlexGrid
Imports System.Data.OleDb  'OleDbDataReader
Imports QREncrypter
Imports ADODB

Partial Public Class fmAP03
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Shows the MENUITEM rows of type psTypeNo in mPayItemList, starting at ItemNo psItemNo, or at
    ''' the first item when psItemNo is empty. If the list has no buttons, nothing happens.
    ''' </summary>
    Private Sub DispPayItem(ByVal psTypeNo As String, _
                            ByVal psItemNo As String)
        Dim I As Integer
        Dim l As Integer
        Dim RecCount As Integer
        Dim R As FitsRS

        On Error GoTo ErrHandler

        l = mPayItemList.Count
        If l > 0 Then
            ' This counts every row of the type, not just the rows from psItemNo on, so later
            ' pages still take the paging branch even when their remaining rows would fit.
            vSQL = "SELECT Count(*) as RecCount FROM MENUITEM "
            vSQL = vSQL & " WHERE TypeNo = " & Val(psTypeNo)
            R = goFC.Execute(vSQL, 0)
            RecCount = R.Item("RecCount")

            vSQL = "SELECT * FROM MENUItem"
            vSQL = vSQL & " WHERE TypeNo = " & Val(psTypeNo)

            If psItemNo = "" Then
            Else
                vSQL = vSQL & " And ItemNo >= " & Val(psItemNo)
            End If

            vSQL = vSQL + " ORDER BY ItemNo"
            R = goFC.Execute(vSQL, 0)

            I = 0
            ' Paging branch: the last button is kept for next page. Example: with 5 buttons and 8
            ' rows, rows 1 to 4 fill buttons 0 to 3. At I=4, button 4 becomes next page and its
            ' Tag is set to row 5's ItemNo.
            If RecCount > l Then
                Do While Not R.EOF
                    mPayItemList(I).Text = R.Item("ItemName")
                    mPayItemList(I).Tag = R.Item("Remark")
                    mPayItemList(I).Visible = True

                    I = I + 1
                    If I >= (l - 1) Then
                        mPayItemList(I).Text = "下一頁"
                        ' On this button, Tag holds ItemNo, not Remark, and it is passed back as
                        ' psItemNo. With ItemNo >= that value, the next page starts at the
                        ' record after this page.
                        R.MoveNext()
                        If R.EOF Then
                            ' The rows ran out exactly at the last button, so the next-page Tag is
                            ' left empty.
                            mPayItemList(I).Tag = ""
                        Else
                            mPayItemList(I).Tag = R.Item("ItemNo")
                        End If
                        Exit Do
                    End If
                    R.MoveNext()
                Loop

                ' Hides the buttons this page did not fill, up to the last one. The last button is
                ' relabelled as next page with an empty Tag.
                Do While I < l - 1
                    mPayItemList(I).Visible = False
                    I = I + 1
                    If I <= l - 1 Then
                        mPayItemList(l - 1).Text = "下一頁"
                        mPayItemList(l - 1).Tag = ""
                    End If
                Loop

            Else
                ' Everything fits, so up to l rows fill all the buttons, and the loop stops before
                ' reading past the last one.
                Do While Not R.EOF
                    mPayItemList(I).Text = R.Item("ItemName")
                    mPayItemList(I).Tag = R.Item("Remark")
                    mPayItemList(I).Visible = True

                    I = I + 1
                    If I >= l Then
                        Exit Do
                    End If
                    R.MoveNext()
                Loop

                ' Hides any buttons left over when there were fewer rows than buttons.
                Do While I < l
                    mPayItemList(I).Visible = False
                    I = I + 1
                Loop
            End If
        End If

ExitSub:
        On Error Resume Next
        Exit Sub
ErrHandler:
        Call ErrorProc(gPOSID & "_DispPayItem")
        Resume ExitSub
    End Sub

    Public Sub initMenuDisp()
        Dim l As Integer
        Dim TypeNumber As Integer
        Dim NoteNumber As Integer

        Dim sRowCnt As String
        Dim errMessage As String

        On Error GoTo ErrHandler

        errMessage = ""

        pnlMenu.Top = 3
        pnlMenu.Left = 3
        pnlCheck.Top = 3
        pnlCheck.Left = 3
        pnlCheck.SendToBack()   'if you don't have this, the panel will cover all the buttons.


        l = 5         '每欄顯示品項數
        'Menu Type
        TypeNumber = SetTypeRow()
        'Set Note Row
        NoteNumber = SetNoteRow()


        'Set the item lines
        msMenuFontName = goFC.Param("MenuFontName", "")

        sRowCnt = goFC.Param("MenuItemRow", "")
        ' MenuItemRow replaces the default of 5 item rows only when its value is greater than 1.
        If ValFS(sRowCnt) > 1 Then
            l = Convert.ToInt32(ValFS(sRowCnt))
        End If

        ' The total of type, note and item rows is capped at FGTMP_MenuRemark. Example: with a cap
        ' of 12, 4 type rows and 2 note rows, 8 item rows becomes 6, and the change is logged.
        If l + TypeNumber + NoteNumber > FGTMP_MenuRemark Then
            l = FGTMP_MenuRemark - (TypeNumber + NoteNumber)
            errMessage = _T("自動調整品項顯示列數:" & l, "")
            WriteLog(errMessage)
        End If


        pnlMenuNote.Height = NoteNumber * 40

        ' Type rows get taller when there are no note rows and few types. Example: 3 types give
        ' 165, 4 give 200, 6 give 270.
        If NoteNumber < 1 Then
            If TypeNumber < 4 Then
                pnlMenuType.Height = 55 * TypeNumber
            ElseIf TypeNumber < 5 Then
                pnlMenuType.Height = 50 * TypeNumber
            Else
                pnlMenuType.Height = 45 * TypeNumber
            End If
        Else
            pnlMenuType.Height = 45 * TypeNumber

        End If

        pnlFunc.Top = pnlMenuType.Height
        pnlMenuItem.Top = pnlFunc.Top + pnlFunc.Height
        ' The item panel takes what is left of 670 after the type panel, the note panel and 110.
        ' Example: 3 types and no notes give 670-165-0-110=395.
        pnlMenuItem.Height = 670 - pnlMenuType.Height - pnlMenuNote.Height - 110
        pnlMenuNote.Top = pnlMenuItem.Top + pnlMenuItem.Height

        'Menu Type
        AddButtonToPanel(pnlMenuType, TypeNumber, 6, mTypeButtonList)
        'Menu Item
        AddButtonToPanel(pnlMenuItem, l, 6, mItemButtonList)
        'Menu Note
        AddButtonToPanel(pnlMenuNote, NoteNumber, 8, mNoteButtonList)

        ' Runs after the type buttons are created, so the menu types have buttons to fill.
        DispMENUTYPE("")
        Call AddButtonToPanel(pnlPayItem, 3, 5, mPayItemList)

ExitSub:
        On Error Resume Next
        Exit Sub
ErrHandler:
        ErrorProc(gPOSID & "_initMenuDisp")
        Resume ExitSub
    End Sub

    Private Sub initDefTblNo()
        Dim vTblArea As String
        Dim R As FitsRS
        On Error GoTo ErrHandler
        ' The area number comes from a user setting and defaults to "1". mvDefAreaNo is set even
        ' when no matching table row exists, and in that case mvDefTblName keeps its previous
        ' value.
        vTblArea = GetSetting("AP7", "WS", "DispTBLarea", "")
        If Trim(vTblArea) = "" Then
            vTblArea = "1"
        End If
        vSQL = "Select * From TBLINFO"
        vSQL = vSQL & " WHERE AreaNo = " & Val(vTblArea)
        vSQL = vSQL & "   and TblNo = " & Val(mvDefTblNo)
        R = goFC.Execute(vSQL, 0)
        If Not R.EOF Then
            mvDefTblName = R.Item("TblName") & ""
        End If
        mvDefAreaNo = vTblArea
ExitSub:
        On Error Resume Next
        Exit Sub
ErrHandler:
        Call ErrorProc(gPOSID & "_initDefTblNo")
        Resume ExitSub
    End Sub


    Private Sub initCDport()
        Dim nMfile As IntPtr
        Dim mPort As Integer
        Dim sMsg As String
        Dim mPortno As String
        Dim sMsg1 As String  '店名
        On Error GoTo ErrHandler
        sMsg = ""
        sMsg1 = ""
        mPort = 9600


        mPortno = ""
        ' If the parameter is missing, the welcome text is saved so later runs find it.
        If Not goFC.GetParamValue("InitCDtext", mPortno) Then
            mPortno = "<<< Welcome >>>"
            goFC.SetParamValue("InitCDtext", mPortno)
        End If

        ' The baud rate is 9600, or 2400 for LED8N. SCREEN shows the two display forms and returns
        ' without testing a port. SCREENFS and an empty type return at once.
        Select Case gvCDType
            Case "LED8N"
                mPort = 2400
            Case "SCREEN"
                WriteText("S", "C:\Image\POS.RUN", Nothing)

                fmCustDisp.Show()
                fmCustDisp2L.Show()
                Exit Sub
            Case "SCREENFS"
                Exit Sub
            Case ""
                Exit Sub
        End Select

        ' The port is opened only to check that it is available, then closed. After a short pause,
        ' DispCD is given the port and type.
        If Not PortOpen(gvCDPort, nMfile, mPort, 0, 1000, 8) Then
            sMsg = _T("客顯器通訊埠開啟錯誤", "")
            frmMsg.ShowMsg(sMsg, "", False)
            WriteLog(sMsg)
        Else
            PortClose(nMfile)
            Call Pause(0.1)
            sMsg = _T("CD通訊埠:", "") & gvCDPort & _T("型別:", "") & gvCDType
            WriteLog(sMsg)
            ' LED8N shows "0.0" instead of the welcome text.
            If gvCDType = "LED8N" Then mPortno = "0.0"
            DispCD(gvCDType, gvCDPort, mPortno, "", "")
        End If

ExitSub:
        On Error Resume Next
        Exit Sub
ErrHandler:
        Call ErrorProc(gPOSID & "_initCDport")
        Resume ExitSub
    End Sub
    Private Sub initWeightScale()

        Dim mPort As IntPtr
        Dim sMsg As String
        On Error GoTo ErrHandler
        sMsg = ""
        msWeightType = GetSetting("AP7", "Weight", "WeightType", "")
        msWeightPort = GetSetting("AP7", "Weight", "WeightPort", "")

        ' With no port configured, nothing is checked. Only the listed scale types get a test, at
        ' 9600 baud, and any other type is skipped without a message.
        If msWeightPort = "" Then

        Else
            Select Case msWeightType
                Case ""
                Case "AE3-30", "AM3", "ACS-V1", "AWH3", "AE3-30A", "DI-166"      '秤重機
                    If Not PortOpen(msWeightPort, mPort, 9600, 0, 1000, 8) Then
                        sMsg = _T("連接秤重機失敗", "") & msWeightPort
                        frmMsg.ShowMsg(sMsg, "", False)
                    Else    'Open Comm Port Success
                        PortClose(mPort)
                        sMsg = _T("連接秤重機:", "") & msWeightType & "/" & msWeightPort
                        WriteLog(sMsg)
                    End If
            End Select

        End If

ExitSub:
        On Error Resume Next
        Exit Sub
ErrHandler:
        Call ErrorProc(gPOSID & "_initWeightScale")
        Resume ExitSub

    End Sub


End Class
