''' <summary>
''' Loads an optional OEM customisation text file and customer part-number files from the
''' application folder. It uses them to override the built-in branding, contact texts, logos and
''' backgrounds, and to filter which lens families, focus types, lenses and parts are offered.
''' CustomisationDataRead must run first: it resets the allow arrays, parses key/value pairs into
''' module fields and sets mbHasCustData, which most other methods test before applying anything.
''' CustomisationPartNosRead then loads the part-number maps and, from the lens list in Lenses,
''' records which lenses have no customer equivalent; the CustCanShow methods and
''' CustomPartNos_UIOnly answer from those maps. Getters fall back to built-in defaults whenever a
''' custom value is empty, and DemoModeCenterChild sizes and places one form inside another.
''' </summary>
Module Customisation

#Region "OEM customisation variables & defs"

    ''' <summary>
    ''' Values double as indexes into mszCust, so each must stay within 0 to 11; the About address
    ''' is not held there but in mszAboutAddr.
    ''' </summary>
    Public Enum CustomData
        CD_CustPrintCompany = 0
        CD_CustPrintCompanyAddr = 1
        CD_CustPrintContact = 2
        CD_CustPrintMessage = 3
        CD_AboutAddr = 4
        CD_AboutTel = 5
        CD_AboutFax = 6
        CD_AboutEmail = 7
        CD_AboutWeb = 8
        CD_AboutTwitter = 9
    End Enum

    ''' <summary>
    ''' Key/value file read from app.Path by CustomisationDataRead; its presence alone also gates
    ''' the splash background in the TableLayoutPanel overload of LoadCustBackground.
    ''' </summary>
    Private Const MVCustom_FILE As String = "ValteLixCustom.txt"

    ''' <summary>
    ''' Base file names without extension; the loaders append .JPG, .PNG and .GIF in that order and
    ''' use the first that exists.
    ''' </summary>
    Private Const MVCustLogo As String = "Logo"
    Private Const MVCustLogoPrint As String = "LogoPrint"
    Private Const MVCustLogoBackSplash As String = "LogoBackSplash"
    Private Const MVCustLogoBackAbout As String = "LogoBackAbout"

    Private Const mszCustWebLink As String = "Visit the Machine Vision section of Ralvefen website"
    Private Const mszCustCompanyDef As String = "Ralvefen"
    Private Const mszCustCompanyDefFull As String = "Ralvefen Photonics GmbH & Co. KG"
    Private Const mszAboutWebDef As String = "www.lensvendor.example/machine-vision"
    Private Const mszAboutTwitterDef As String = "ExampleOpticsFeed"

    Private Const mszCustPrintCompanyAddrDef As String = _
        "Ralvefen Photonics GmbH & Co. KG, Sample Street 1, 00000 Sampletown, Germany"

    Private Const mszCustPrintContactDef As String = _
        "Phone +49 (0)00/000 000-0         E-mail: vision@lensvendor.example"

    Private Const mszCustPrintMessageDef As String = _
        vbCrLf & "Ralvefen offers lenses and accessories for all kinds of machine vision applications. We are happy to provide customized solutions even for small production runs. " & _
        vbCrLf & vbCrLf & "Find out more at www.lensvendor.example/machine-vision"

    ''' <summary>
    ''' Keys as they must appear in the customisation file, each followed by its value as the next
    ''' field; the Select Case in CustomisationDataRead matches them exactly and case-sensitively.
    ''' </summary>
    Private Const CPCompanyName As String = "CompanyName"
    Private Const CPCompanyAddr As String = "CompanyAddress"
    Private Const CPContact As String = "Contact"
    Private Const CPMessage As String = "Message"

    Private Const ABAddr As String = "About_Addr"
    Private Const ABEmail As String = "About_Email"
    Private Const ABFax As String = "About_Fax"
    Private Const ABTel As String = "About_Tel"
    Private Const ABWeb As String = "About_Web"
    Private Const ABTwitter As String = "About_Twitter"

    ''' <summary>
    ''' These keys can only turn a focus type off, because only the value FALSE changes anything.
    ''' </summary>
    Private Const FTAllow_0ModularFocus As String = "AllowFTModularFocus"
    Private Const FTAllow_1SmartFocus As String = "AllowFTSmartFocus"
    Private Const FTAllow_2FocusAdapter As String = "AllowFTFocusAdapter"
    Private Const FTAllow_3FocusUnit As String = "AllowFTFocusUnit"
    Private Const FTAllow_4FocusTubeInspec As String = "AllowFTFocusTubeInspec"
    Private Const FTAllow_5DIY As String = "AllowFTDIY"

    'tFormData.n_LensFamily values from CyneTiaLensType
    Private Const LFAllow0Focusing As String = "AllowLFFocusing"
    Private Const LFAllow1LargeFormat As String = "AllowLFLargeFormat"
    Private Const LFAllow2MacroFixed As String = "AllowLFMacro"         'old entry from earlier versions used to be Macro zoom - now macro fixed
    Private Const LFAllow3Specials As String = "AllowLFSpecials"
    Private Const LFAllow4MagX As String = "AllowLFMagX"
    Private Const LFAllow5Mivanex As String = "AllowLFMivanex"

    'New customer requirement 1/2019. Some catalogues have similar lenses. Equiv Ralvefen part no will exist in cust list
    ' but cust part no does not. Do we show the Ralvefen variant of the lens or not?
    Private Const NCCShowLenses As String = "ShowNCCLenses"
    Private Const NCCShowParts As String = "ShowNCCParts"
    'If do not want to show intes without a cust part no, there may be accessories without. Ralvefen not want to show either...
    'Do same for lenses & parts.
    'Defaults are true as most CD do not need this option.

    Private Const TCFormAbout As String = "TextColorAbout"
    Private Const TCFormSplash As String = "TextColorSplash"

    Private Const mszAboutAddrDef As String = _
        "Ralvefen Photonics GmbH & Co. KG" & vbCrLf & _
        "Photonic Industries" & vbCrLf & _
        "Sample Street 1" & vbCrLf & _
        "00000 Sampletown" & vbCrLf & _
        "Germany" & vbCrLf

    Private Const mszAboutEmailDef As String = "inspection@lensvendor.example"
    Private Const mszAboutFaxDef As String = ""
    Private Const mszAboutTelDef As String = "+49 (0)00/000 000-0"

    ''' <summary>
    ''' Set True by CustomisationDataRead when most recognised keys are read; while False the
    ''' filters allow everything, and LoadCustLogo, the Form overload of LoadCustBackground and
    ''' CustomisationPartNosRead do nothing.
    ''' </summary>
    Private mbHasCustData As Boolean = False

    Private mszAboutAddr As String = ""

    ''' <summary>
    ''' Holds 12 slots, indexes 0 to 11, of which the CustomData values use 0 to 9; an empty slot
    ''' means the built-in default is used.
    ''' </summary>
    Private mszCust(11) As String

    Private Const MVCustFilePartNos_Lens As String = "CustomNosLens.txt"
    Private Const MVCustFilePartNos_Parts As String = "CustomNosParts.txt"
    Private Const MVCustFilePartNos_PartsMivanex As String = "CustomNosPartsMivanex.txt"
    Private Const MVCustFilePartNos_PartsMagX As String = "CustomNosPartsMagX.txt"

    'May be some other diffs, e.g. Mivanex items not prefixed with "Mivanex".
    ' key=Ralvefen part no, value=cust part no
    Private mdictCustPartNos As New Dictionary(Of String, String)
    ''' <summary>
    ''' Keys are trimmed part numbers of lenses, other than MagX and Mivanex, that have no entry in
    ''' mdictCustPartNos; only key membership is used, and the value is just a running count.
    ''' </summary>
    Private mdictLenNosNoCustEquiv As New Dictionary(Of String, String)
    'Do we show the Ralvefen variant of a lens for which there is no cust equiv
    Private mbShowLensesWithNoCustPartNos As Boolean = True
    ''' <summary>
    ''' Both flags stay True unless the file sets them to FALSE, and nothing sets them back to True
    ''' on a later read.
    ''' </summary>
    Private mbShowPartsWithNoCustPartNos As Boolean = True

    'Only allow some instruments - ignore others
    Private mbAllowLensType(5) As Boolean
    ''' <summary>
    ''' Both arrays are indexed directly by enum values, so those values must lie within 0 to 5; the
    ''' Init methods fill them with True at the start of CustomisationDataRead, and before that call
    ''' they are all False.
    ''' </summary>
    Private mbAllowFocusType(5) As Boolean

    ''' <summary>
    ''' mbTextColorBlackAbout becomes False when TextColorAbout is TRUE, while
    ''' mbTextColorBlackSplash becomes False when TextColorSplash is FALSE.
    ''' </summary>
    Private mbTextColorBlackAbout As Boolean = True
    Private mbTextColorBlackSplash As Boolean = True
#End Region
#Region "Public customisation methods" 'that do something

    ''' <summary>
    ''' Reports whether the parsed file held recognised customising data, not merely whether the
    ''' file exists.
    ''' </summary>
    Public Function IsCustomised() As Boolean
        Return mbHasCustData
    End Function

    Public Sub LoadCustLogo(ByVal picLogo As PictureBox, ByVal picLogoPrint As PictureBox, _
       ByVal ttTip As ToolTip)

        Dim app As New CSApplication
        Dim nFree As Short
        Dim szFile As String

        ' Without customisation both picture boxes keep whatever image they already have.
        If Not IsCustomised() Then Exit Sub

        nFree = FreeFile()

        szFile = app.Path & MVCustLogo
        ' Falls through JPG, then PNG, then GIF; e.g. with only Logo.PNG present the first call
        ' returns False and the second loads it, so the GIF attempt is skipped.
        If Not LoadLogo(picLogo, szFile, ".JPG") Then
            If Not LoadLogo(picLogo, szFile, ".PNG") Then LoadLogo(picLogo, szFile, ".GIF")
        End If
        If mbHasCustData Then
            ' The tooltip appears only for a custom web address; the built-in default address is
            ' never used here.
            If mszCust(CustomData.CD_AboutWeb) <> "" Then ttTip.SetToolTip(picLogo, _
                "Visit company website: " & mszCust(CustomData.CD_AboutWeb))
        End If

        szFile = app.Path & MVCustLogoPrint
        If Not LoadLogo(picLogoPrint, szFile, ".JPG") Then
            If Not LoadLogo(picLogoPrint, szFile, ".PNG") Then LoadLogo(picLogoPrint, szFile, ".GIF")
        End If
    End Sub

    Public Function LoadCustBackground(ByVal frm As System.Windows.Forms.Form) As Boolean
        Dim app As New CSApplication
        Dim nFree As Short
        Dim szFile As String
        Dim bLoaded As Boolean

        ' Returns False when not customised, because the function result is never assigned on this
        ' path.
        If Not IsCustomised() Then Exit Function

        nFree = FreeFile()

        szFile = app.Path & MVCustLogoBackAbout
        ' bLoaded becomes True as soon as one extension loads; if none of the three files exists
        ' it stays False.
        If Not LoadBackground(frm, szFile, ".JPG") Then
            If Not LoadBackground(frm, szFile, ".PNG") Then
                bLoaded = LoadBackground(frm, szFile, ".GIF")
            Else
                bLoaded = True
            End If
        Else
            bLoaded = True
        End If
        LoadCustBackground = bLoaded
    End Function

    Public Function LoadCustBackground(ByVal pnl As System.Windows.Forms.TableLayoutPanel) As Boolean
        Dim app As New CSApplication
        Dim nFree As Short
        Dim szFile As String
        Dim bLoaded As Boolean

        ' Unlike the Form overload this tests only that the customisation file exists, so the
        ' splash background can load even when the file held no recognised keys or
        ' CustomisationDataRead has not run.
        If Not IsCustomisationFilePresent() Then Exit Function

        nFree = FreeFile()

        szFile = app.Path & MVCustLogoBackSplash
        If Not LoadBackground(pnl, szFile, ".JPG") Then
            If Not LoadBackground(pnl, szFile, ".PNG") Then
                bLoaded = LoadBackground(pnl, szFile, ".GIF")
            Else
                bLoaded = True
            End If
        Else
            bLoaded = True
        End If
        LoadCustBackground = bLoaded
    End Function

    ''' <summary>
    ''' Returns True only when the file exists and was assigned; a missing file leaves the box
    ''' untouched and the result False, while a file that is not a readable image makes the Bitmap
    ''' constructor throw to the caller.
    ''' </summary>
    Private Function LoadLogo(ByVal picLogo As PictureBox, ByVal szFilePath As String, _
            ByVal szFileExt As String) As Boolean

        Dim szFile As String
        Dim nFree As Short

        szFile = szFilePath & szFileExt

        nFree = FreeFile()

        ' Dir returns an empty string when no file matches, which is how existence is tested here.
        If Dir(szFile) <> "" Then
            Dim bmpImage As New Bitmap(szFile)
            picLogo.Image = bmpImage
            LoadLogo = True
        End If
    End Function

    ''' <summary>
    ''' Same existence test and image assignment as LoadLogo, applied to the form's BackgroundImage.
    ''' </summary>
    Private Function LoadBackground(ByVal frm As System.Windows.Forms.Form, ByVal szFilePath _
            As String, ByVal szFileExt As String) As Boolean

        Dim szFile As String
        Dim nFree As Short

        szFile = szFilePath & szFileExt

        nFree = FreeFile()

        If Dir(szFile) <> "" Then
            Dim bmpImage As New Bitmap(szFile)
            frm.BackgroundImage = bmpImage
            LoadBackground = True
        End If
    End Function

    ''' <summary>
    ''' Panel overload used for the splash background; it behaves like the Form version.
    ''' </summary>
    Private Function LoadBackground(ByVal pnl As System.Windows.Forms.TableLayoutPanel, _
            ByVal szFilePath As String, ByVal szFileExt As String) As Boolean

        Dim szFile As String
        Dim nFree As Short

        szFile = szFilePath & szFileExt

        nFree = FreeFile()

        If Dir(szFile) <> "" Then
            Dim bmpImage As New Bitmap(szFile)
            pnl.BackgroundImage = bmpImage
            LoadBackground = True
        End If
    End Function

    ''' <summary>
    ''' Returns the flag set while reading the file; it stays True when no TextColorAbout entry is
    ''' read.
    ''' </summary>
    Public Function CustTextColorBlackAbout() As Boolean
        Return mbTextColorBlackAbout
    End Function

    Public Function CustTextColorBlackSplash() As Boolean
        Return mbTextColorBlackSplash
    End Function

    ''' <summary>
    ''' Returns True, meaning show the lens, unless customised data exists, ShowNCCLenses was FALSE,
    ''' the lens is neither MagX nor Mivanex, and FindLensesWithNoCustPartNos recorded its trimmed
    ''' part number.
    ''' </summary>
    Public Function CustCanShowLensesWithNoEquivPartNos(ByVal tLens As Lenses.LensData) As Boolean
        Dim nLensType As ValteLixConsts.CyneTiaLensType = tLens.n_LensFamily
        Dim szRalvefenPartNos As String = Trim(tLens.szPartNos)

        If Not IsCustomised() Then
            Return True
        Else
            'ensure MagX and Mivanex do not become hidden 
            If mbShowLensesWithNoCustPartNos Then Return True
            If (nLensType = ValteLixConsts.CyneTiaLensType.enLT_MagX Or _
                    nLensType = ValteLixConsts.CyneTiaLensType.enLT_Mivanex) _
                    Then Return True
            ' Looks up the trimmed part number, matching how FindLensesWithNoCustPartNos stored
            ' its keys; if CustomisationPartNosRead has not run the set is empty and every lens is
            ' shown.
            If mdictLenNosNoCustEquiv.ContainsKey(szRalvefenPartNos) Then Return False
            Return True
        End If
    End Function

    ''' <summary>
    ''' Parts use the opposite test from lenses: with ShowNCCParts set to FALSE a part is shown only
    ''' if its number is a key in mdictCustPartNos. The lookup is exact and untrimmed, so "AB-1 "
    ''' does not match a key "AB-1".
    ''' </summary>
    Public Function CustCanShowPartsWithNoEquivPartNos(ByVal szPartNosRalvefen As String) As Boolean

        If Not IsCustomised() Then
            Return True
        Else
            If mbShowPartsWithNoCustPartNos Then Return True
            If mdictCustPartNos.ContainsKey(szPartNosRalvefen) Then Return True
            Return False
        End If
    End Function

    ''' <summary>
    ''' Without customised data every focus type is allowed.
    ''' </summary>
    Public Function CustCanUseFocusType(ByVal nFocusType As ValteLixConsts.CyneTiaFocusType) As Boolean

        If Not IsCustomised() Then
            CustCanUseFocusType = True
            Exit Function
        Else
            ' NotNeeded and DIY always return true whatever the file says. A value not listed
            ' here returns false.
            Select Case nFocusType
                Case ValteLixConsts.CyneTiaFocusType.enFT_NotNeeded
                    CustCanUseFocusType = True
                Case ValteLixConsts.CyneTiaFocusType.enFT_ModularFocus, ValteLixConsts.CyneTiaFocusType.enFT_SmartFocus, _
                    ValteLixConsts.CyneTiaFocusType.enFT_FocusAdapter, ValteLixConsts.CyneTiaFocusType.enFT_FocusUnit, _
                    ValteLixConsts.CyneTiaFocusType.enFT_FocusTubeInspec
                    ' Reads the flag by the enum's numeric value, which therefore must index
                    ' mbAllowFocusType within 0 to 5.
                    CustCanUseFocusType = mbAllowFocusType(nFocusType)
                Case ValteLixConsts.CyneTiaFocusType.enFT_DIY
                    CustCanUseFocusType = True
            End Select
        End If
    End Function

    ''' <summary>
    ''' Writes by enum value with no range check; a value outside 0 to 5 raises an
    ''' IndexOutOfRangeException.
    ''' </summary>
    Private Sub CustCanUseFocusTypeSet(ByVal nFocusType As ValteLixConsts.CyneTiaFocusType, ByVal bAllow As Boolean)
        mbAllowFocusType(nFocusType) = bAllow
    End Sub

    Private Sub CustCanUseFocusTypeInit()
        Dim nIndex As ValteLixConsts.CyneTiaFocusType
        ' Resets every type in the range to allowed, so FALSE entries from an earlier read do not
        ' survive a new CustomisationDataRead.
        For nIndex = ValteLixConsts.CyneTiaFocusType.enFT_ModularFocus To ValteLixConsts.CyneTiaFocusType.enFT_DIY
            CustCanUseFocusTypeSet(nIndex, True)    ' default allow all on start off
        Next
    End Sub

    ''' <summary>
    ''' When customised, CCDFocusing and CCDLargeFormat are always allowed whatever the file says,
    ''' the other four follow their flags, and any value not listed falls out of the Select with the
    ''' default False.
    ''' </summary>
    Public Function CustCanUseLensFamily(ByVal nLensType As ValteLixConsts.CyneTiaLensType) As Boolean

        If Not IsCustomised() Then
            CustCanUseLensFamily = True
            Exit Function
        Else
            Select Case nLensType
                Case ValteLixConsts.CyneTiaLensType.enLT_CCDFocusing, ValteLixConsts.CyneTiaLensType.enLT_CCDLargeFormat
                    CustCanUseLensFamily = True
                Case ValteLixConsts.CyneTiaLensType.enLT_CCDMacroFixed, ValteLixConsts.CyneTiaLensType.enLT_Specials
                    CustCanUseLensFamily = mbAllowLensType(nLensType)
                Case ValteLixConsts.CyneTiaLensType.enLT_MagX, ValteLixConsts.CyneTiaLensType.enLT_Mivanex
                    CustCanUseLensFamily = mbAllowLensType(nLensType)
            End Select
        End If
    End Function

    ''' <summary>
    ''' Same direct indexing as CustCanUseFocusTypeSet, here into mbAllowLensType.
    ''' </summary>
    Private Sub CustCanUseLensTypeSet(ByVal nFocusType As ValteLixConsts.CyneTiaLensType, ByVal bAllow As Boolean)
        mbAllowLensType(nFocusType) = bAllow
    End Sub

    ''' <summary>
    ''' Called by CustomisationDataRead before parsing, so the file can only switch families off
    ''' from an all-allowed start.
    ''' </summary>
    Private Sub CustCanUseLensTypeInit()
        Dim nIndex As ValteLixConsts.CyneTiaLensType
        ' The loop runs over the enum values from enLT_CCDFocusing to enLT_Mivanex, so they must
        ' be consecutive and within 0 to 5 to index mbAllowLensType.
        For nIndex = ValteLixConsts.CyneTiaLensType.enLT_CCDFocusing To ValteLixConsts.CyneTiaLensType.enLT_Mivanex
            CustCanUseLensTypeSet(nIndex, True)    ' default allow all on start off
        Next
    End Sub

    ''' <summary>
    ''' Always appends two line breaks; the default block already ends with one, so the default
    ''' result ends in three, while a custom address without a trailing break ends in two.
    ''' </summary>
    Public Function CustAboutAddr() As String
        If mszAboutAddr = "" Then
            CustAboutAddr = mszAboutAddrDef & vbCrLf & vbCrLf
        Else
            CustAboutAddr = mszAboutAddr & vbCrLf & vbCrLf
        End If
    End Function

    ''' <summary>
    ''' Builds one labelled About line ending in a line break, from the custom value or a built-in
    ''' default. The Fax line is omitted entirely when no custom fax exists, and an item without a
    ''' case here, such as CD_AboutAddr, yields an empty string.
    ''' </summary>
    Public Function CustAbout(ByVal nItem As CustomData) As String
        Dim szLabel As String, szText As String

        Select Case nItem
            Case CustomData.CD_AboutEmail
                szLabel = "Email: "
                If mszCust(nItem) = "" Then
                    szText = szLabel & " inspection@lensvendor.example" & vbCrLf
                Else
                    szText = szLabel & mszCust(nItem) & vbCrLf
                End If
            Case CustomData.CD_AboutFax
                szLabel = "Fax: "
                If mszCust(nItem) = "" Then
                    szText = ""
                Else
                    szText = szLabel & mszCust(nItem) & vbCrLf
                End If
            Case CustomData.CD_AboutTel
                szLabel = "Tel: "
                If mszCust(nItem) = "" Then
                    szText = szLabel & " +49 (0)00/000 000-0" & vbCrLf
                Else
                    szText = szLabel & mszCust(nItem) & vbCrLf
                End If
            Case CustomData.CD_AboutWeb
                szLabel = "Web: "
                If mszCust(nItem) = "" Then
                    szText = szLabel & " www.lensvendor.example/machine-vision" & vbCrLf
                    ' The tutorials line is added only when the web value is empty and no
                    ' customisation was loaded.
                    If Not IsCustomised() Then szText = szText & "Video tutorials:  www.tutorials.example" & vbCrLf
                Else
                    szText = szLabel & mszCust(nItem) & vbCrLf
                End If
            Case CustomData.CD_AboutTwitter
                szLabel = "Twitter: "
                If mszCust(nItem) = "" Then
                    szText = szLabel & " ExampleOpticsFeed" & vbCrLf
                Else
                    szText = szLabel & mszCust(nItem) & vbCrLf
                End If
            Case Else
                szText = ""
        End Select
        CustAbout = szText
    End Function

    'This does not allow for cust name...
    Public Function CompanyName() As String
        ' Always returns the built-in short name; CustCompanyName is the variant that honours the
        ' file's CompanyName entry.
        CompanyName = mszCustCompanyDef
    End Function

    Public Function CustCompanyName() As String
        ' Note: This now used in Menu "About" to be explicit about the company

        If mszCust(CustomData.CD_CustPrintCompany) = "" Then
            ' Falls back when the file gave no CompanyName entry or only blanks, since the reader
            ' trims blanks to an empty string.
            CustCompanyName = CompanyName()
        Else
            CustCompanyName = mszCust(CustomData.CD_CustPrintCompany)
        End If
    End Function

    Public Function CustCompanyWebAddress() As String
        ' Note: This now used in Menu "About" to be explicit about the company

        If mszCust(CustomData.CD_AboutWeb) = "" Then
            ' Same fallback pattern as CustCompanyName, using mszAboutWebDef.
            CustCompanyWebAddress = mszAboutWebDef
        Else
            CustCompanyWebAddress = mszCust(CustomData.CD_AboutWeb)
        End If
    End Function

    Public Function CustCompanyEmailAddress() As String
        ' Note: This now used in Menu "About" to be explicit about the company

        If mszCust(CustomData.CD_AboutEmail) = "" Then
            ' Same fallback pattern, using mszAboutEmailDef.
            CustCompanyEmailAddress = mszAboutEmailDef
        Else
            CustCompanyEmailAddress = mszCust(CustomData.CD_AboutEmail)
        End If
    End Function

    ''' <summary>
    ''' Returns print-footer text for the three print items, each falling back to its built-in
    ''' constant when its custom value is empty; any other item returns an empty string.
    ''' </summary>
    Public Function CustomForPrintGet(ByVal nItem As CustomData) As String
        Dim szText As String

        szText = ""
        Select Case nItem
            Case CustomData.CD_CustPrintCompanyAddr
                If mszCust(CustomData.CD_CustPrintCompanyAddr) = "" Then
                    Return mszCustPrintCompanyAddrDef
                Else
                    Return mszCust(CustomData.CD_CustPrintCompanyAddr)
                End If
            Case CustomData.CD_CustPrintContact
                If mszCust(CustomData.CD_CustPrintContact) = "" Then
                    Return mszCustPrintContactDef
                Else
                    ' A non-empty Contact value only selects this branch; the line itself is built
                    ' from the About_Tel and About_Email values, either of which may be empty.
                    szText = "Phone: " & mszCust(CustomData.CD_AboutTel) & _
                        "         E-mail: " & mszCust(CustomData.CD_AboutEmail)
                    Return szText
                End If
            Case CustomData.CD_CustPrintMessage
                If mszCust(CustomData.CD_CustPrintMessage) = "" Then
                    Return mszCustPrintMessageDef
                Else
                    ' Wraps the custom message in the same layout as the default, a leading line
                    ' break and a closing "Find out more at" line whose address comes from
                    ' About_Web, so an empty About_Web leaves that line ending after "at ".
                    Return vbCrLf & mszCust(CustomData.CD_CustPrintMessage) & vbCrLf & vbCrLf & "Find out more at " & mszCust(CustomData.CD_AboutWeb)
                End If
            Case Else
                Return ""
        End Select
    End Function
#End Region

#Region "Public customisation methods that do nothing" 'just return data, apart from SIs

    ''' <summary>
    ''' Translates an internal part number to the customer's number for display, returning the input
    ''' unchanged when no mapping exists; it does not test IsCustomised, but the map stays empty
    ''' unless CustomisationPartNosRead filled it.
    ''' </summary>
    Public Function CustomPartNos_UIOnly(ByVal szPartNosQuiptiq As String) As String
        If mdictCustPartNos.ContainsKey(szPartNosQuiptiq) Then
            Return mdictCustPartNos.Item(szPartNosQuiptiq)
        Else
            Return szPartNosQuiptiq
        End If
    End Function

    ''' <summary>
    ''' Must run after CustomisationDataRead, because it returns at once unless that read set
    ''' customised data.
    ''' </summary>
    Public Sub CustomisationPartNosRead()
        ' Do nothing on not customised
        If Not IsCustomised() Then Exit Sub

        ' Files are read in this order and the first mapping for a part number wins, so an entry
        ' in the lens file hides the same key in any later file.
        PartNosFileRead(MVCustFilePartNos_Lens)
        PartNosFileRead(MVCustFilePartNos_Parts)
        PartNosFileRead(MVCustFilePartNos_PartsMivanex)
        PartNosFileRead(MVCustFilePartNos_PartsMagX)

        ' Runs after all four files are loaded, because it marks lenses whose part number is
        ' missing from the combined map.
        FindLensesWithNoCustPartNos()
    End Sub

    ''' <summary>
    ''' Rebuilds the set of lenses lacking a customer part number from whatever lens list Lenses
    ''' reports at the time of the call; lenses added later are not checked until the next call.
    ''' </summary>
    Private Sub FindLensesWithNoCustPartNos()
        Dim nLens As Integer, nLen As Integer, nLenses As Integer
        Dim tLens As Lenses.LensData

        Dim szPartNosRalvefen As String, nLensType As ValteLixConsts.CyneTiaLensType

        szPartNosRalvefen = ""
        mdictLenNosNoCustEquiv.Clear()
        nLenses = Lenses.LensNos()

        ' Lens indexes run from 1 to LensNos; with zero lenses the body never runs and the set
        ' stays empty.
        For nLen = 1 To nLenses
            tLens = Lenses.LensGet(nLen)
            szPartNosRalvefen = Trim(tLens.szPartNos)
            tLens = Lenses.LensGet(nLen)
            nLensType = tLens.n_LensFamily
            ' MagX and Mivanex lenses are never added, so they can never be hidden for lack of a
            ' customer part number.
            If nLensType = ValteLixConsts.CyneTiaLensType.enLT_MagX Or _
                    nLensType = ValteLixConsts.CyneTiaLensType.enLT_Mivanex Then
                ' Do nothing leave as is
            Else
                ' The second test skips lens records that share a part number, since
                ' Dictionary.Add throws on a repeated key.
                If Not mdictCustPartNos.ContainsKey(szPartNosRalvefen) AndAlso _
                        Not mdictLenNosNoCustEquiv.ContainsKey(szPartNosRalvefen) Then
                    mdictLenNosNoCustEquiv.Add(szPartNosRalvefen, CStr(nLens))
                    nLens = nLens + 1
                End If
            End If
        Next nLen
    End Sub

    ''' <summary>
    ''' Reads one optional file of "internal,customer" lines into mdictCustPartNos; a missing file
    ''' is skipped silently.
    ''' </summary>
    Private Sub PartNosFileRead(ByVal szFile As String)
        Dim app As New CSApplication
        Dim nFree As Short
        Dim szFilePath As String
        Dim szText As String

        Dim szPartNosRalvefen As String, szPartNosCust As String, uPartsArr() As String

        szText = ""
        szPartNosRalvefen = ""
        szPartNosCust = ""
        szFilePath = ""

        nFree = FreeFile()

        szFilePath = app.Path & szFile

        If Dir(szFilePath) <> "" Then
            FileOpen(nFree, szFilePath, OpenMode.Input)
            Do While Not EOF(nFree)
                szText = LineInput(nFree)
                If Trim(szText) <> "" Then
                    ' Only the first two comma fields are used and they are stored untrimmed; e.g.
                    ' "AB-1,C-77,old" maps "AB-1" to "C-77", while a line without a comma is
                    ' ignored.
                    uPartsArr = szText.Split(","c)
                    If uPartsArr.Length > 1 Then
                        szPartNosRalvefen = uPartsArr(0)
                        szPartNosCust = uPartsArr(1)
                        ' Keeping the first mapping means duplicates within or across files never
                        ' throw.
                        If mdictCustPartNos.ContainsKey(szPartNosRalvefen) Then
                            ' Do nothing. Don't add dups leave as is
                        Else
                            mdictCustPartNos.Add(szPartNosRalvefen, szPartNosCust)
                        End If
                    End If
                End If
            Loop
            FileClose(nFree)
        End If
    End Sub

    ''' <summary>
    ''' Tests only that the file exists; its contents are not read.
    ''' </summary>
    Private Function IsCustomisationFilePresent() As Boolean
        Dim app As New CSApplication
        Dim nFree As Short
        Dim szFilePath As String

        szFilePath = ""
        nFree = FreeFile()

        szFilePath = app.Path & MVCustom_FILE
        If Dir(szFilePath) <> "" Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Resets the allow arrays, then reads the file as alternating key and value fields; Finally
    ''' closes the file even if a read throws, and the exception still reaches the caller.
    ''' </summary>
    Public Sub CustomisationDataRead()
        Dim app As New CSApplication
        Dim nFree As Short
        Dim szFilePath As String
        Dim szX As String, szY As String

        szX = ""
        szY = ""
        szFilePath = ""

        ' These resets run even when no file exists, leaving every lens family and focus type
        ' allowed; without them both allow arrays stay all False.
        CustCanUseLensTypeInit()
        CustCanUseFocusTypeInit()
        nFree = FreeFile()

        szFilePath = app.Path & MVCustom_FILE
        If Dir(szFilePath) <> "" Then
            FileOpen(nFree, szFilePath, OpenMode.Input)
            Try
            Do While Not EOF(nFree)
                ' Input reads the next comma- or line-delimited field, so a value containing
                ' commas, such as an address, must be quoted in the file. An unlisted key consumes
                ' only itself, so its value is then read as the next key.
                Input(nFree, szX)
                Select Case szX
                    Case ABAddr
                        Input(nFree, szY)
                        mszAboutAddr = Trim(szY)
                        mbHasCustData = True
                    Case ABEmail
                        Input(nFree, szY)
                        mszCust(CustomData.CD_AboutEmail) = Trim(szY)
                        mbHasCustData = True
                    Case ABFax
                        Input(nFree, szY)
                        mszCust(CustomData.CD_AboutFax) = Trim(szY)
                        mbHasCustData = True
                    Case ABTel
                        Input(nFree, szY)
                        mszCust(CustomData.CD_AboutTel) = Trim(szY)
                        mbHasCustData = True
                    Case ABWeb
                        Input(nFree, szY)
                        mszCust(CustomData.CD_AboutWeb) = Trim(szY)
                        mbHasCustData = True
                    Case ABTwitter
                        ' This key, like the two NCC keys below, stores its value without setting
                        ' mbHasCustData, so a file holding only these leaves IsCustomised False.
                        Input(nFree, szY)
                        mszCust(CustomData.CD_AboutTwitter) = Trim(szY)
                    Case CPCompanyName
                        Input(nFree, szY)
                        mszCust(CustomData.CD_CustPrintCompany) = Trim(szY)
                        mbHasCustData = True
                    Case CPCompanyAddr
                        Input(nFree, szY)
                        mszCust(CustomData.CD_CustPrintCompanyAddr) = Trim(szY)
                        mbHasCustData = True
                    Case CPContact
                        Input(nFree, szY)
                        mszCust(CustomData.CD_CustPrintContact) = Trim(szY)
                        mbHasCustData = True
                    Case CPMessage
                        Input(nFree, szY)
                        mszCust(CustomData.CD_CustPrintMessage) = Trim(szY)
                        mbHasCustData = True
                    Case LFAllow0Focusing, LFAllow1LargeFormat, LFAllow2MacroFixed, LFAllow3Specials, _
                         LFAllow4MagX, LFAllow5Mivanex
                        ' The helper reads the value field itself, so no Input is done here.
                        CustomisationDataRead_LensType(szX, nFree)
                    Case FTAllow_0ModularFocus, FTAllow_1SmartFocus, FTAllow_2FocusAdapter, FTAllow_3FocusUnit, _
                         FTAllow_4FocusTubeInspec, FTAllow_5DIY
                        CustomisationDataRead_FocusType(szX, nFree)
                    Case NCCShowLenses
                        Input(nFree, szY)
                        ' Any value other than FALSE, compared case-insensitively after trimming,
                        ' leaves the flag as it was.
                        If UCase(szY.Trim()) = "FALSE" Then mbShowLensesWithNoCustPartNos = False
                    Case NCCShowParts
                        Input(nFree, szY)
                        If UCase(szY.Trim()) = "FALSE" Then mbShowPartsWithNoCustPartNos = False
                    Case TCFormAbout
                        Input(nFree, szY)
                        ' Here TRUE switches mbTextColorBlackAbout off, and mbHasCustData is set
                        ' whatever the value.
                        If UCase(szY.Trim()) = "TRUE" Then mbTextColorBlackAbout = False
                        mbHasCustData = True
                    Case TCFormSplash
                        Input(nFree, szY)
                        If UCase(szY.Trim()) = "FALSE" Then mbTextColorBlackSplash = False
                        mbHasCustData = True
                End Select
            Loop
            Finally
            FileClose(nFree)
            End Try

        End If
    End Sub

    ''' <summary>
    ''' Reads the value for a lens-family key and switches that family off only when it is FALSE.
    ''' E.g. "AllowLFMagX,false" clears the enLT_MagX flag and marks the data as customised, while
    ''' "AllowLFMagX,true" changes nothing, not even mbHasCustData.
    ''' </summary>
    Private Sub CustomisationDataRead_LensType(ByVal szType As String, ByVal nFree As Integer)
        Dim szData As String

        szData = ""
        Input(nFree, szData)
        If UCase(szData.Trim()) <> "FALSE" Then Exit Sub

        Select Case szType
            Case LFAllow0Focusing
                CustCanUseLensTypeSet(ValteLixConsts.CyneTiaLensType.enLT_CCDFocusing, False)
            Case LFAllow1LargeFormat
                CustCanUseLensTypeSet(ValteLixConsts.CyneTiaLensType.enLT_CCDLargeFormat, False)
            Case LFAllow2MacroFixed
                CustCanUseLensTypeSet(ValteLixConsts.CyneTiaLensType.enLT_CCDMacroFixed, False)
            Case LFAllow3Specials
                CustCanUseLensTypeSet(ValteLixConsts.CyneTiaLensType.enLT_Specials, False)
            Case LFAllow4MagX
                CustCanUseLensTypeSet(ValteLixConsts.CyneTiaLensType.enLT_MagX, False)
            Case LFAllow5Mivanex
                CustCanUseLensTypeSet(ValteLixConsts.CyneTiaLensType.enLT_Mivanex, False)
            Case Else
                ' Reached only with a key outside the six lens-family keys; its value has already
                ' been consumed.
                Exit Sub
        End Select
        mbHasCustData = True
    End Sub

    ''' <summary>
    ''' Same pattern for focus types; enFT_DIY's flag can be cleared here, yet CustCanUseFocusType
    ''' still returns True for DIY.
    ''' </summary>
    Private Sub CustomisationDataRead_FocusType(ByVal szType As String, ByVal nFree As Integer)
        Dim szData As String

        szData = ""
        Input(nFree, szData)
        If UCase(szData.Trim()) <> "FALSE" Then Exit Sub

        Select Case szType
            Case FTAllow_0ModularFocus
                CustCanUseFocusTypeSet(ValteLixConsts.CyneTiaFocusType.enFT_ModularFocus, False)
            Case FTAllow_1SmartFocus
                CustCanUseFocusTypeSet(ValteLixConsts.CyneTiaFocusType.enFT_SmartFocus, False)
            Case FTAllow_2FocusAdapter
                CustCanUseFocusTypeSet(ValteLixConsts.CyneTiaFocusType.enFT_FocusAdapter, False)
            Case FTAllow_3FocusUnit
                CustCanUseFocusTypeSet(ValteLixConsts.CyneTiaFocusType.enFT_FocusUnit, False)
            Case FTAllow_4FocusTubeInspec
                CustCanUseFocusTypeSet(ValteLixConsts.CyneTiaFocusType.enFT_FocusTubeInspec, False)
            Case FTAllow_5DIY
                CustCanUseFocusTypeSet(ValteLixConsts.CyneTiaFocusType.enFT_DIY, False)
            Case Else
                Exit Sub
        End Select
        mbHasCustData = True
    End Sub

    ''' <summary>
    ''' Fits formChild inside formParent below the title bar plus nTopGap, centred horizontally.
    ''' E.g. parent at (100,50) sized 1000x800, border 4, caption 23, gap 10, child 1200x900: width
    ''' 992, height 759, placed at (104,87).
    ''' </summary>
    Public Sub DemoModeCenterChild(ByRef formParent As Form, ByVal nTopGap As Integer, ByRef formChild As Form)
        Dim nBorderWidth As Integer, nBorderHeight As Integer, nTitleHeight As Integer
        Dim x As Integer, y As Integer
        Dim nW As Integer, nH As Integer, nChildH As Integer

        nBorderWidth = SystemInformation.FrameBorderSize.Width
        nTitleHeight = SystemInformation.CaptionHeight
        nBorderHeight = nTitleHeight + nBorderWidth

        ' A child at least as wide as the parent is narrowed to the parent width less two frame
        ' borders; a narrower child keeps its width.
        If formChild.Width >= formParent.Width Then
            nW = formParent.Width - nBorderWidth * 2
        Else
            nW = formChild.Width
        End If

        ' Height left below title, gap and bottom border; e.g. 800 - 27 - 10 - 4 = 759, and a
        ' taller child is cut to that.
        nH = formParent.Height - nBorderHeight - nTopGap - nBorderWidth
        If formChild.Height > nH Then
            nChildH = nH
        Else
            nChildH = formChild.Height
        End If

        With formParent
            ' CInt rounds halves to even, so a width difference of 9 gives 4.5, which becomes 4.
            x = CInt(.Location.X + (.Width - nW) / 2)
            y = CInt(.Location.Y + nBorderHeight + nTopGap)
        End With

        formChild.SetBounds(CInt(x), CInt(y), CInt(nW), CInt(nChildH))

    End Sub
#End Region

End Module
