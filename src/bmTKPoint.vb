''' <summary>
''' Reads and changes a member's point balance held in a head-office database. Each public function
''' first calls ConnectHost, which closes any earlier connection and opens a new one into the shared
''' moFC, so each call works on its own fresh connection. Void and Deduct both insert a VIPPointI
''' history row with a negative point value. Only when that insert succeeds do they add the same
''' value to Cust.TPoint, which keeps the history and the balance in step. Query reads the balance
''' and shows it either as a history list or as a short message.
''' </summary>
Module bmTKPoint
    ''' <summary>
    ''' Connection shared by all functions. It is replaced on every ConnectHost call and stays open
    ''' afterwards.
    ''' </summary>
    Private moFC As FitsConnection
    Private mbOK As Boolean = False
    ''' <summary>
    ''' Host read from the TKHost param only while this is empty. Once it is set, the cached value
    ''' is used and the param is not read again.
    ''' </summary>
    Private mvTKHost As String = ""

    ''' <summary>
    ''' Returns True only when a new connection is open. On an empty host or a failed open it shows
    ''' a message and returns False. On a runtime error ErrorProc runs and the function returns
    ''' False.
    ''' </summary>
    Private Function ConnectHost() As Boolean
        On Error GoTo L1

        ConnectHost = False
        If mvTKHost = "" Then
            mvTKHost = goFC.Param("TKHost", "")
        End If
        Dim vMsg As String = ""
        Dim vCntStr As String = ""

        If mvTKHost = "" Then
            vMsg = _T("未設定總部系統的IP位址(TKHost)", "")
            frmMsg.ShowMsg(vMsg, "", False)
            Exit Function
        End If

        ' Closes the previous connection before replacing it, so each call starts on a new one.
        ' DoEvents lets pending UI messages run in between.
        If moFC Is Nothing = False Then
            moFC.Close()
            moFC = Nothing
            Call DoEvents()
        End If

        vCntStr = ""
        ' Either of these two host values reuses the program's own connection string gCntStr
        ' instead of building a PostgreSQL one.
        If mvTKHost = "S" Or mvTKHost = "(LOCAL)" Then
            vCntStr = gCntStr
        Else
            ' The login is read from params TKPointUID and TKPointPWD, whose defaults are the built-in one.
            vCntStr = "DRIVER={PostgreSQL Unicode};DATABASE=BHQ;" &
                      "SERVER=" & mvTKHost & ";" &
                      "PORT=5432;UID=" & goFC.Param("TKPointUID", "IDSA") & ";PWD=" & goFC.Param("TKPointPWD", "YOUR_PASSWORD") & ";"
        End If

        moFC = New FitsConnection(vCntStr)
        If moFC.IsOpen = False Then
            vMsg = _T("無法連線到總部系統!!", "")
            ' The failure message is logged together with the full connection string that was
            ' tried.
            WriteLog(vMsg & vCntStr)
            frmMsg.ShowMsg(vMsg, "", False)
            Exit Function
        End If

        ConnectHost = True

L0:
        On Error Resume Next
        Exit Function
L1:
        Call ErrorProc("bmTKPoint_ConnectHost")
        Resume L0
    End Function

    ''' <summary>
    ''' Reverses piPoint points for a member. For piPoint 30 it records -30 in VIPPointI and then
    ''' lowers TPoint by 30. It returns True only after both steps run.
    ''' </summary>
    Public Function TKPointVoid(ByVal psCustNo As String, ByVal piPoint As Integer) As Boolean
        On Error GoTo L1
        Dim vPoint As Integer
        Dim vRS As FitsRS
        Dim vMsg As String, vItem As String

        TKPointVoid = False

        If ConnectHost() = False Then
            Exit Function
        End If

        vSQL = "Select TPoint , custname from Cust "
        vSQL = vSQL & " Where CustNo = " & QuotStr(psCustNo, False)
        vRS = moFC.Execute(vSQL, 0)
        vItem = _T("點數沖正", "")
        ' The sign is flipped so the history row and the balance update carry the same amount.
        vPoint = (piPoint * -1)
        Dim vVIPPointI As New VIPPointI
        vVIPPointI.VIPNo = psCustNo
        vVIPPointI.ItemType = vItem
        vVIPPointI.Remark = gStoreID
        vVIPPointI.TransDate = gOPDate
        vVIPPointI.VIPName = vRS("CustName") & ""
        vVIPPointI.Point = vPoint
        ' The balance is changed only after the history row is added. If the insert fails, the
        ' balance is left untouched, the failure is written to both logs and False is returned.
        If vVIPPointI.AddNew(moFC) = False Then
            vMsg = _T("會員號碼:", "") & vVIPPointI.VIPNo & "-" & _T("點數沖正:", "") & vVIPPointI.Point
            WriteLog(vItem & ": VIPPointI新增失敗" & vMsg)
            Call WriteAPLog(App.EXEName, vItem, "VIPPointI新增失敗" & vMsg, Nothing)
        Else
            vSQL = "Update Cust Set TPoint = TPoint + " & vPoint
            vSQL = vSQL & " , UpdDate = " & moFC.GetDateString
            vSQL = vSQL & " Where CustNo = " & QuotStr(psCustNo, False)
            moFC.Execute(vSQL, 0)

            TKPointVoid = True
        End If

L0:
        On Error Resume Next
        Exit Function
L1:
        Call ErrorProc("bmTKPoint_TKPointVoid")
        Resume L0
    End Function

    ''' <summary>
    ''' Returns the current balance through piTPoint along with True. For an unknown member it shows
    ''' a message and returns False without setting piTPoint. pbShowDetail chooses between a history
    ''' grid, newest rno first, and a short message.
    ''' </summary>
    Public Function TKPointQuery(ByVal psCustNo As String, ByRef piTPoint As Integer, Optional ByVal pbShowDetail As Boolean = True) As Boolean
        On Error GoTo L1
        Dim vTPoint As Integer
        Dim vRS As FitsRS, vRD As FitsRS
        Dim vMsg As String

        TKPointQuery = False

        If ConnectHost() = False Then
            Exit Function
        End If

        vSQL = "Select * from Cust "
        vSQL = vSQL & " Where CustNo = " & QuotStr(psCustNo, False)
        vRS = moFC.Execute(vSQL, 0)
        If vRS.EOF Then
            vMsg = _T("編號查詢錯誤:" & psCustNo, "")
            frmMsg.ShowMsg(vMsg, "", False)
            Exit Function
        End If

        vTPoint = CInt(ValFS(vRS("TPoint") & ""))

        If pbShowDetail = True Then
            ' Memo is an empty column so the six captions passed to ShowRST line up with six
            ' fields.
            vSQL = "select TransDate, ItemType, Point, Remark, '' as Memo, FileDate "
            vSQL += " from VIPPointI "
            vSQL = vSQL & " Where vipno = " & QuotStr(psCustNo, False)
            vSQL += " order by rno desc"
            vRD = moFC.Execute(vSQL, 0)

            vMsg = _T("會員: ", "") & vRS("CustName")
            vMsg = vMsg & _T("現有點數:", "") & vRS("TPoint")

            frmSelect.ShowRST(vRD, "交易日期|交易別|異動點數|分店別|備註|建檔日期", vMsg)
        Else
            vMsg = _T("會員編號: ", "") & psCustNo & " " & vRS("CustName")
            vMsg = vMsg & vbCrLf & _T("現有點數:", "") & vRS("TPoint")
            frmMsg.ShowMsg(vMsg, "", False)
        End If

        piTPoint = vTPoint

        TKPointQuery = True

L0:
        On Error Resume Next
        Exit Function
L1:
        Call ErrorProc("TKPointQuery")
        Resume Next
    End Function

    ''' <summary>
    ''' Spends up to piPoint points, capped at the current balance. The signed amount spent is
    ''' returned through piDeduct.
    ''' </summary>
    Public Function TKPointDeduct(ByVal psCustNo As String, ByVal piPoint As Integer, ByRef piDeduct As Integer) As Boolean
        On Error GoTo L1
        Dim vPoint As Integer, vTPoint As Integer
        Dim vRS As FitsRS
        Dim vMsg As String, vItem As String

        TKPointDeduct = False

        If ConnectHost() = False Then
            Exit Function
        End If

        vSQL = "Select TPoint , custname from Cust "
        vSQL = vSQL & " Where CustNo = " & QuotStr(psCustNo, False)
        vRS = moFC.Execute(vSQL, 0)
        If vRS.EOF Then
            vMsg = _T("客戶編號錯誤:" & psCustNo, "")
            frmMsg.ShowMsg(vMsg, "", False)
            Exit Function
        End If

        vTPoint = CInt(ValFS(vRS("TPoint") & ""))

        vMsg = _T("會員編號: ", "") & psCustNo & " " & vRS("CustName")
        vMsg = vMsg & vbCrLf & _T("現有點數:", "") & vRS("TPoint")

        vItem = _T("點數抵扣", "")
        ' A zero balance stops here with a message, before anything is written.
        If vTPoint = 0 Then
            vMsg = _T("會員編號: ", "") & psCustNo & " " & vRS("CustName")
            vMsg = vMsg & vbCrLf & _T("現有點數:", "") & vRS("TPoint")
            vMsg = vMsg & vbCrLf & "無法抵扣!"
            frmMsg.ShowMsg(vMsg, "", False)
            Exit Function
        End If

        ' Example: a balance of 50 with a request of 80 gives vPoint -50, so the balance ends at
        ' 0. A balance of 100 with a request of 80 gives -80.
        If vTPoint >= piPoint Then
            vPoint = (piPoint * -1)
        Else
            vPoint = (vTPoint * -1)
        End If

        Dim vVIPPointI As New VIPPointI
        vVIPPointI.VIPNo = psCustNo
        vVIPPointI.ItemType = vItem
        vVIPPointI.Remark = gStoreID
        vVIPPointI.TransDate = gOPDate
        vVIPPointI.VIPName = vRS("CustName") & ""
        vVIPPointI.Point = vPoint
        If vVIPPointI.AddNew(moFC) = False Then
            vMsg = _T("會員號碼:", "") & vVIPPointI.VIPNo & "-" & _T("異動點數:", "") & vVIPPointI.Point
            WriteLog(vItem & ": VIPPointI新增失敗" & vMsg)
            Call WriteAPLog(App.EXEName, vItem, "VIPPointI新增失敗" & vMsg, Nothing)
            Exit Function
        End If

        vSQL = "Update Cust Set TPoint = TPoint + " & vPoint
        vSQL = vSQL & " , UpdDate = " & moFC.GetDateString
        vSQL = vSQL & " Where CustNo = " & QuotStr(psCustNo, False)
        moFC.Execute(vSQL, 0)

        ' piDeduct receives the negative stored value, for example -50, not a positive count.
        piDeduct = vPoint

        TKPointDeduct = True

L0:
        On Error Resume Next
        Exit Function
L1:
        Call ErrorProc("bmTKPoint_TKCardDeduct")
        Resume L0
    End Function
End Module
