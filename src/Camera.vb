''' <summary>
''' Holds one camera's sensor and mounting data, filled either from a comma-separated data line by
''' ReadData or through the full constructor, and copied by Clone. Sensor size is kept as half
''' height and half width, and the setter of either one recomputes the cached half diagonal, so
''' ImageDimHalf can return any of the three directly. CameraKey joins the part code and adaptor
''' number into one lookup string.
''' </summary>
Friend Class Camera
    Implements ICloneable

    Private mdtDate As Date   'date of most recent check/update of info
    ''' <summary>
    ''' Camera body depth, taken as a plain number from the eighth field of a data line.
    ''' </summary>
    Private msCBD As Single
    Private mszCameraName As String = ""
    Private mbLineScan As Boolean = False
    Private mszMaker As String = ""
    ''' <summary>
    ''' Adaptor number stored zero-based, because ReadData subtracts 1 from the file's value.
    ''' </summary>
    Private mnCameraAdaptor As Short
    Private mszPartCode As String = ""
    Private mszDataSheet As String = ""
    ''' <summary>
    ''' Pixel width is the file's figure times 0.001, so 5.5 in the file is stored as 0.0055.
    ''' </summary>
    Private msPixelWidth As Single

    Private msSensorHalfHeight As Single
    Private msSensorHalfWidth As Single

    ''' <summary>
    ''' Derived from the two half sizes by CalcSensorDia; it is refreshed only by the
    ''' SensorHalfHeight and SensorHalfWidth setters.
    ''' </summary>
    Private msSensorHalfDia As Single


    Public Property CameraAdaptor() As Short
        Get
            CameraAdaptor = mnCameraAdaptor
        End Get
        Set(ByVal Value As Short)
            mnCameraAdaptor = Value
        End Set
    End Property


    Public Property CameraBodyDepth() As Single
        Get
            CameraBodyDepth = msCBD
        End Get
        Set(ByVal Value As Single)
            msCBD = Value
        End Set
    End Property


    Public Property CameraName() As String
        Get
            CameraName = mszCameraName
        End Get
        Set(ByVal Value As String)
            mszCameraName = Value
        End Set
    End Property


    Public Property DateOfInfo() As Date
        Get
            DateOfInfo = mdtDate
        End Get
        Set(ByVal Value As Date)
            mdtDate = Value
        End Set
    End Property


    Public Property IsLineScan() As Boolean
        Get
            IsLineScan = mbLineScan
        End Get
        Set(ByVal Value As Boolean)
            mbLineScan = Value
        End Set
    End Property


    Public Property Maker() As String
        Get
            Maker = mszMaker
        End Get
        Set(ByVal Value As String)
            mszMaker = Value
        End Set
    End Property


    Public Property PartNos() As String
        Get
            PartNos = mszPartCode
        End Get
        Set(ByVal Value As String)
            mszPartCode = Value
        End Set
    End Property


    Public Property HasDataSheet() As Boolean
        Get
            ' True when DataSheet holds any non-blank text; the setter discards its value, so this
            ' changes only through DataSheet.
            If Trim(mszDataSheet) <> "" Then
                HasDataSheet = True
            Else
                HasDataSheet = False
            End If
        End Get
        Set(ByVal Value As Boolean)
        End Set
    End Property

    ' datasheet value is filename or S (part used or discontinued)
    Public Property DataSheet() As String
        Get
            DataSheet = mszDataSheet
        End Get
        Set(ByVal Value As String)
            mszDataSheet = Value
        End Set
    End Property


    Public Property PixelWidth() As Single
        Get
            PixelWidth = msPixelWidth
        End Get
        Set(ByVal Value As Single)
            msPixelWidth = Value
        End Set
    End Property


    Private Property SensorHalfDia() As Single
        Get
            SensorHalfDia = msSensorHalfDia
        End Get
        Set(ByVal Value As Single)
        End Set
    End Property

    Public Property SensorHalfHeight() As Single
        Get
            SensorHalfHeight = msSensorHalfHeight
        End Get
        Set(ByVal Value As Single)
            msSensorHalfHeight = Value
            ' Recomputed on every change to either half; until both are set, the diagonal reflects
            ' only the one already given.
            msSensorHalfDia = CalcSensorDia
        End Set
    End Property


    Public Property SensorHalfWidth() As Single
        Get
            SensorHalfWidth = msSensorHalfWidth
        End Get
        Set(ByVal Value As Single)
            msSensorHalfWidth = Value
            msSensorHalfDia = CalcSensorDia
        End Set
    End Property


    Public Function CameraKey() As String
        ' The adaptor number is appended as text with no separator: part code AB1 with adaptor 2
        ' gives AB12.
        CameraKey = PartNos & CameraAdaptor
    End Function

    ''' <summary>
    ''' A dimension type not listed here leaves the result at 0. enSOS_dia returns the half
    ''' diagonal.
    ''' </summary>
    Friend Function ImageDimHalf(ByVal nDimType As ValteLixConsts.SpecObjSizeDim) As Single
        Select Case nDimType
            Case ValteLixConsts.SpecObjSizeDim.enSOS_height : ImageDimHalf = SensorHalfHeight
            Case ValteLixConsts.SpecObjSizeDim.enSOS_width : ImageDimHalf = SensorHalfWidth
            Case ValteLixConsts.SpecObjSizeDim.enSOS_dia : ImageDimHalf = SensorHalfDia
        End Select
    End Function

    Private Function CalcSensorDia() As Single
        ' Pythagoras on the halves: a half height of 3 and a half width of 4 give a half diagonal
        ' of 5.
        CalcSensorDia = System.Math.Sqrt(msSensorHalfHeight ^ 2 _
                                         + msSensorHalfWidth ^ 2)
    End Function

    ''' <summary>
    ''' Reads exactly one line from a file number the caller has already opened, so the caller
    ''' drives the loop; any error, including reading past the end, returns False.
    ''' </summary>
    Friend Function ReadData(ByVal dtDate As Date, ByVal nFreeFile As Integer) As Boolean
        Dim szFields() As String
        Dim nFieldsMax As Integer
        Dim nField As Integer
        Dim szLine As String
        Dim szMounts As String = ""
        nField = 0
        Try
            '   Get fields from  line in data file	
            szLine = LineInput(nFreeFile)
            ' Lines without a comma, such as blank lines, return False and leave the object
            ' unchanged.
            If InStr(szLine, ",") > 0 Then
                szFields = Split(szLine, ",")
                ' Is a valid data record if 9 or 10 fields
                nFieldsMax = UBound(szFields)
                ' With nine fields DataSheet keeps its previous value; a tenth field supplies the
                ' datasheet entry.
                If nFieldsMax = 8 Or nFieldsMax = 9 Then    'updated 17 nov 2017 to read 9th field for data sheet url
                    For nField = 0 To nFieldsMax
                        szFields(nField) = Trim(szFields(nField))
                    Next nField
                    Maker = szFields(0)
                    'Only climited characters allowed in MS access fieldnames !
                    CameraName = szFields(1).Replace("- ", "-")
                    ' Only a lowercase l marks line scan; any other text, including L, clears the
                    ' flag.
                    If szFields(2) = "l" Then IsLineScan = True Else IsLineScan = False
                    ' The file gives full sensor height and width, so each is halved; Val yields 0
                    ' for text that is not numeric instead of failing.
                    SensorHalfHeight = Val(szFields(3)) / 2
                    SensorHalfWidth = Val(szFields(4)) / 2
                    PixelWidth = Val(szFields(5)) * 0.001
                    ' The file's adaptor numbers start at 1, so a value of 2 is stored as 1.
                    CameraAdaptor = Val(szFields(6)) - 1
                    CameraBodyDepth = Val(szFields(7))
                    PartNos = szFields(8)
                    If nFieldsMax = 9 Then DataSheet = szFields(9)
                    DateOfInfo = dtDate
                    ReadData = True
                Else
                    ReadData = False
                End If
            Else
                ReadData = False
            End If
        Catch
            ReadData = False
        End Try
    End Function
    Public Sub New()
        MyBase.New()
    End Sub
    Public Sub New(ByVal szMaker As String, ByVal szCameraName As String, ByVal szPartNos As String, ByVal sSensorHeight As Single, ByVal sSensorWidth As Single, ByVal sPixelWidth As Single, ByVal sCBD As Single, ByVal nMountType As Integer, ByVal bLineScan As Integer, ByVal dtDate As Date)
        MyBase.New()
        Maker = szMaker
        CameraName = szCameraName
        PartNos = szPartNos
        ' The sensor arguments go straight into the half properties without halving, so callers
        ' pass half sizes, as Clone does.
        SensorHalfHeight = sSensorHeight
        SensorHalfWidth = sSensorWidth
        PixelWidth = sPixelWidth
        CameraBodyDepth = sCBD
        CameraAdaptor = nMountType
        IsLineScan = bLineScan
        DateOfInfo = dtDate
    End Sub

    Public Function Clone() As Object Implements System.ICloneable.Clone
        ' Copying through the constructor recomputes the half diagonal instead of copying it.
        Dim TempCopy As New Camera(Me.Maker, Me.CameraName, Me.PartNos, Me.SensorHalfHeight, Me.SensorHalfWidth, Me.PixelWidth, Me.CameraBodyDepth, Me.CameraAdaptor, Me.IsLineScan, Me.DateOfInfo)
        Return TempCopy
    End Function
End Class
