Option Strict Off
Option Explicit On

Imports Microsoft.VisualBasic.Compatibility
Partial Friend Module SystemMivanexConfiguration

    'Mivanex Configuration information
    Public Structure MivanexConfig
        ''' <summary>
        ''' Each of the layout, analysis and lighting choices holds one value of its enum.
        ''' </summary>
        Public nConfigTypeLayout As MIVANEX_CONFIG_TYPE_LAYOUT
        Public nConfigTypeAnalysis As MIVANEX_CONFIG_TYPE_ANALYSIS
        Public nConfigTypeLighting As MIVANEX_CONFIG_TYPE_LIGHTING

        Public bControlMotorFocus As Boolean 'only ever applicable for some illumination elements

        Public bMirrorCubeBr2LRCorrect As Boolean 'cube with brewsters at 2, and clear port in left-right
        Public bMirrorCubeBrLVL5Tip As Boolean 'some optems need a 5-degree tip to clear beam (LDW160 etc.)

        ''' <summary>
        ''' Array fields start as Nothing in a new MivanexConfig value, so they must be sized before
        ''' they are indexed.
        ''' </summary>
        Public tBranch() As MivanexConfigBranch 'one for each branch (fixed/front/rear...)

        'illumination men
        Public nSysLightFormat() As MIVANEX_SYS_LIGHT_SOURCE_FORMAT
        ''' <summary>
        ''' One list of part strings for each light slot. The list is changed while the bill of
        ''' materials is written.
        ''' </summary>
        Public tListSysLightPartsStandard() As List(Of String)  'modify when writing BOM, and then set
        Public bSysLightFiberIllum220V() As Boolean
        Public nSysLightFibreSource() As Integer
        Public bSysLightUserSuppliedKit() As Boolean
        Public bSysLightCoaxLEDPrism90 As Boolean
        Public bSysLightCoaxFiberPolariser As Boolean

        'new illumination concepts
        Public bTunableLensFocusModule As Boolean

        Public nSysCtrlUnit As MIVANEX_SYS_CTRL_UNIT
        Public nSysCtrlPowerCoord As MIVANEX_SYS_CTRL_CORD

        Public bSysMisc95Stand As Boolean

        ''' <summary>
        ''' Sizes every array field: one branch (with its own sized arrays) for each branch index
        ''' 0 to MIVANEX_MAX_BRANCHES, and one light entry for each MIVANEX_SYS_LIGHT (COAXIAL and
        ''' RING), each with an empty standard parts list. All other fields keep their defaults.
        ''' </summary>
        Public Sub New(ByVal bDef As Boolean)
            ReDim tBranch(MIVANEX_MAX_BRANCHES)
            For nBranch As Integer = 0 To MIVANEX_MAX_BRANCHES
                tBranch(nBranch) = New MivanexConfigBranch(bDef)
            Next
            ReDim nSysLightFormat(MIVANEX_SYS_LIGHT.RING)
            ReDim tListSysLightPartsStandard(MIVANEX_SYS_LIGHT.RING)
            ReDim bSysLightFiberIllum220V(MIVANEX_SYS_LIGHT.RING)
            ReDim nSysLightFibreSource(MIVANEX_SYS_LIGHT.RING)
            ReDim bSysLightUserSuppliedKit(MIVANEX_SYS_LIGHT.RING)
            For nLight As MIVANEX_SYS_LIGHT = MIVANEX_SYS_LIGHT.COAXIAL To MIVANEX_SYS_LIGHT.RING
                tListSysLightPartsStandard(nLight) = New List(Of String)
            Next
        End Sub
    End Structure

    ''' <summary>
    ''' Values are numbered explicitly so the codes stay the same if members are reordered.
    ''' </summary>
    Private Enum TEXT_RECT
        BR = 0 'bottom right
        BL = 1 'bottom left
        TL = 2 'top left
        TR = 3 'top right
        LHS = 4 'LHS of sys
        RHS = 5 'RHS of sys
    End Enum

    Private Enum SYS_TEXT_AMOUNT
        FULL = 0 'desc and code
        DESC_ONLY = 1 'desc only
        CODE_ONLY = 2 'code only
    End Enum

End Module
