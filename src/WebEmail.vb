Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6

Module WebEmail

    ''' <summary>
    ''' Five spaces used in place of a tab between labels and values in the plain-text summary.
    ''' </summary>
    Public Const pseudo_tab As String = "     "

    ''' <summary>
    ''' Show-window value passed to ShellExecute for a normal window.
    ''' </summary>
    Private Const SW_SHOWNORMAL As Short = 1


    ''' <summary>
    ''' Opens the web address from Customisation through ShellExecute; any exception is swallowed,
    ''' so a failure has no visible effect. The cursor is an arrow during the call and reset to
    ''' default afterwards.
    ''' </summary>
    Public Sub UrlMidabexMV()
        Dim szAddress As String

        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Arrow

        szAddress = Customisation.CustCompanyWebAddress()

        Try
            ShellExecute(0, "open", szAddress, "", "", SW_SHOWNORMAL)
        Catch ex As Exception

        End Try

        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default

    End Sub

    ''' <summary>
    ''' Opens a mailto link to Customisation's email address. The body always follows: after ? with
    ''' no subject, otherwise after &amp;, e.g. subject Hi and body a, CRLF, b give
    ''' mailto:addr?subject=Hi&amp;body=a%0D%0Ab. Only CRLF pairs and tabs are encoded.
    ''' </summary>
    Public Sub EmailEnquiry(ByVal szSubject As String, ByVal szBody As String)
        Dim szAddress As String

        szAddress = ""

        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Arrow

        ' A subject of only spaces counts as empty and is left out.
        If Trim(szSubject) = "" Then
            szAddress = "mailto:" + Customisation.CustCompanyEmailAddress()
        Else
            szAddress = "mailto:" + Customisation.CustCompanyEmailAddress() + "?subject=" + szSubject
        End If

        ' If the body contains new-lines then we must encode them as "%0D%0A", e.g.
        '   myBody.Replace(vbCrLf, "%0D%0A")
        ' Similarly, any tabs in the body text can be encoded as "%09". 
        szBody = Replace(szBody, vbCrLf, "%0D%0A")
        szBody = Replace(szBody, vbTab, "%09")
        If Trim(szSubject) = "" Then
            szAddress = szAddress + "?body=" + szBody
        Else
            szAddress = szAddress + "&body=" + szBody
        End If

        Try
            ShellExecute(0, "open", szAddress, "", "", SW_SHOWNORMAL)
        Catch ex As Exception

        End Try

        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
    End Sub

    ''' <summary>
    ''' Builds an indented text summary of the current requirements, one label and value per line,
    ''' for an email body. The distance label is FWD when the spec type is 0, TWD otherwise; the
    ''' object line shows a size for object type 0, a magnification otherwise. Adapter and CBD lines
    ''' are added for every lens family except enLT_Mivanex.
    ''' </summary>
    Public Function Email_CurrReqs(ByVal nLensFamily As ValteLixConsts.CyneTiaLensType) As String
        Dim szMsg As String, szMsgFwd As String, szMsgDtls As String
        Dim nInt As Int16
        Dim fDisplaySize As Single, fDisplaySizeMax As Single

        szMsg = ""
        szMsgFwd = ""

        If Requirements.ReqsGetSpecCongType() = 0 Then
            szMsgFwd = "     FWD: "
        Else
            szMsgFwd = "     TWD: "
        End If

        szMsg = szMsgFwd + pseudo_tab + VB6.Format(Requirements.ReqsGetSpecCongVal(), "0.0") & "mm" + vbCrLf

        If (Requirements.ReqsGetSpecObjType = 0) Then
            nInt = Requirements.ReqsGetSpecObjSizeDim()
            szMsgDtls = ValteLixConsts.GetNameSpecObjSizeDim(nInt)
            fDisplaySize = Requirements.ReqsGetSpecObjSizeVal()
            fDisplaySize = Calcs.CnvHalfHeightToDispSize(fDisplaySize)
            szMsg = szMsg + "     Obj " + szMsgDtls + ":      " + VB6.Format(fDisplaySize, "0.0") & "mm"
        Else
            fDisplaySize = Requirements.ReqsGetSpecObjSize_Mag()
            szMsg = szMsg + "     Mag:      " + VB6.Format(fDisplaySize, "0.00###x")
        End If
        szMsg = szMsg + vbCrLf

        ' fDisplaySize is reused here; the sensor line prints whatever both variables hold after
        ' this call.
        Call PrintData.getSensorDims(fDisplaySize, fDisplaySizeMax)

        If (Requirements.ReqsGetSpecImgIsLineScan() = False) Then
            ' Area sensors print as first x second, e.g. 8.8 and 6.6 give 8.8x6.6mm; the x in the
            ' format is a literal.
            szMsg = szMsg + "     Sensor:      " + VB6.Format(fDisplaySize, "0.0x") + VB6.Format(fDisplaySizeMax, "0.0") & "mm"
        Else
            szMsg = szMsg + "     LineSensor:      " + VB6.Format(fDisplaySize, "0.0") & "mm"
        End If

        szMsg = szMsg + vbCrLf

        If (nLensFamily <> ValteLixConsts.CyneTiaLensType.enLT_Mivanex) Then
            ' dont need to consider adapter size for mivanex
            szMsg = szMsg + "     Adapter: "

            szMsg = szMsg & pseudo_tab & ValteLixConsts.GetCameraAdapterName(Requirements.ReqsGetLINOCameraAdapter())
            szMsg = szMsg + vbCrLf

            ' fDisplaySize is overwritten again, now with the camera body length.
            fDisplaySize = ValteLixConsts.GetCameraBodyLen()
            szMsg = szMsg + "     CBD: "
            szMsg = szMsg + pseudo_tab + VB6.Format(fDisplaySize, "0.0") & "mm"
            szMsg = szMsg + vbCrLf
        End If
        Email_CurrReqs = szMsg
    End Function

    ''' <summary>
    ''' Two blank lines, a sign-off with the project designer name from INICode, placeholder title
    ''' and phone lines, then a fixed confidentiality notice between dashed rules.
    ''' </summary>
    Public Function Email_Tail() As String
        Dim szMsg As String
        szMsg = ""

        szMsg = szMsg + vbCrLf + vbCrLf
        szMsg = szMsg + "With best regards" + vbCrLf
        szMsg = szMsg + INICode.GetProjectDesigner() + vbCrLf
        szMsg = szMsg + "[designer]" + vbCrLf
        szMsg = szMsg + "Phone:" + vbCrLf
        szMsg = szMsg + vbCrLf

        szMsg = szMsg + "------------------------------------------------------------------------------------" + vbCrLf
        szMsg = szMsg + "This e-mail is only intended for the person(s) to whom it is addressed and may contain confidential information. If you have received this e-mail in error, please notify us immediately by reply e-mail and then delete this message from your system. Please do not copy it or use it for any purposes, or disclose its contents to any other person. Thank you for your co-operation." + vbCrLf
        szMsg = szMsg + "------------------------------------------------------------------------------------" + vbCrLf

        Email_Tail = szMsg
    End Function

    ''' <summary>
    ''' Returns a bracketed header with the application version, the trimmed szMsg and the current
    ''' date and time, followed by a blank line; two spaces separate the message from the timestamp.
    ''' </summary>
    Public Function Email_Head(ByVal szMsg As String) As String
        Dim szPrompt As String, cApp As CSApplication
        cApp = New CSApplication()

        szPrompt = "[ValteLix " & _
        cApp.Version() & _
        " " & _
        Trim(szMsg) & _
        "  " & _
        VB6.Format(Now, "dddd, mmmm dd, yyyy hh:mm AM/PM") & _
        "]"

        Email_Head = szPrompt + vbCrLf + vbCrLf
    End Function


End Module
