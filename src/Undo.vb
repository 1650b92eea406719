' Keeps a single-step undo snapshot of the global requirements record. Callers report each change
' through BackupReqs, which copies the current requirements and records the action type. UndoReqs
' swaps the snapshot with the live record, so a second call brings back the undone state.
' ReadyForUndo reports whether a usable snapshot exists.
Imports VB = Microsoft.VisualBasic
Imports Microsoft.VisualBasic.Compatibility

#Region "Undo"
Module Undo

    ''' <summary>
    ''' Action types passed to BackupReqs, numbered consecutively from 0; RQ_ProgStart (1) is the
    ''' only type that is recorded without a snapshot.
    ''' </summary>
    Enum enReqType
        RQ_Undefined = 0

        RQ_ProgStart = RQ_Undefined + 1 'Backup prior to loading data from INI file would happen here, must be first in enum

        RQ_SpecCongType = RQ_ProgStart + 1
        RQ_SpecCongVal = RQ_SpecCongType + 1
        RQ_SpecCongVal_bySlider = RQ_SpecCongVal + 1
        RQ_SpecObjType = RQ_SpecCongVal_bySlider + 1
        RQ_SpecObjSizeDim = RQ_SpecObjType + 1
        RQ_SpecObjSizeVal = RQ_SpecObjSizeDim + 1
        RQ_SpecObjSizeVal_bySlider = RQ_SpecObjSizeVal + 1
        RQ_SpecObjSize_Mag = RQ_SpecObjSizeVal_bySlider + 1
        RQ_SpecObjSize_Mag_bySlider = RQ_SpecObjSize_Mag + 1
        RQ_SpecImgSize = RQ_SpecObjSize_Mag_bySlider + 1
        RQ_SpecImgSizeCust = RQ_SpecImgSize + 1
        RQ_SpecCofC = RQ_SpecImgSizeCust + 1
        RQ_SpecUseCameraData = RQ_SpecCofC + 1
        RQ_SpecUseSysMagX = RQ_SpecUseCameraData + 1
        RQ_SpecUseSysMivanex = RQ_SpecUseSysMagX + 1
        RQ_SpecUseSysStandard = RQ_SpecUseSysMivanex + 1
        RQ_SpecUseSysBasic = RQ_SpecUseSysStandard + 1

        RQ_LINOCameraAdapter = RQ_SpecUseSysBasic + 1
        RQ_LINOExtNosMax = RQ_LINOCameraAdapter + 1
        RQ_LINOFocuser = RQ_LINOExtNosMax + 1
        RQ_LINOFocusType = RQ_LINOFocuser + 1
        RQ_LINOLensType = RQ_LINOFocusType + 1
        RQ_LINOCameraBodyCustUse = RQ_LINOLensType + 1
        RQ_LINOCameraBodyCustVal = RQ_LINOCameraBodyCustUse + 1

        RQ_ResOptDoFFn = RQ_LINOCameraBodyCustVal + 1
        RQ_ResOptVary = RQ_ResOptDoFFn + 1
        RQ_ResOptEFL = RQ_ResOptVary + 1
        RQ_ResOptMagScale = RQ_ResOptEFL + 1
        RQ_ResOptNosSolnsExtra = RQ_ResOptMagScale + 1
        RQ_ResOptNosSolnsMivanex = RQ_ResOptNosSolnsExtra + 1

        RQ_Notes = RQ_ResOptNosSolnsMivanex + 1

        RQ_ActFileNew = RQ_Notes + 1
        RQ_ActFileRead = RQ_ActFileNew + 1
        RQ_ActRecall = RQ_ActFileRead + 1

        RQ_ActDefault = RQ_ActRecall + 1
    End Enum

    Private mtReqs As Requirements.Reqs
    ''' <summary>
    ''' Set once a snapshot is taken while an earlier action type was already recorded.
    ''' </summary>
    Private mbBackupMade As Boolean
    Private mnActionType As Short
    Private mnActionTypePrev As Short

    Public Function BackupGet() As Requirements.Reqs
        BackupGet = mtReqs
    End Function

    Public Function BackupTypeGet(ByRef nActionType As Short, ByRef nActionTypePrev As Short) As Short
        nActionType = mnActionType
        nActionTypePrev = mnActionTypePrev
    End Function

    ''' <summary>
    ''' A snapshot is taken only for types other than RQ_ProgStart, and it only becomes usable when
    ''' the previous action type was defined. E.g. after BackupReqs(RQ_ProgStart), the next call
    ''' stores RQ_ProgStart as the previous type and sets mbBackupMade, which enables undo.
    ''' </summary>
    Sub BackupReqs(ByRef nReqType As Short)
        'Backup is saved when called with nReqType <> 1 (so Backup then UndoReqs() are only valid for 1 step)
        'Backup is saved twice if previous Backup was made, DON'T do this immediately prior to a call to UndoReqs()

        'NOTE: nReqType limited to +ve
        If nReqType <> enReqType.RQ_ProgStart Then
            If mnActionType <> enReqType.RQ_Undefined Then mbBackupMade = True
            mtReqs = Requirements.ReqsGet()
            mnActionTypePrev = mnActionType
        End If
        mnActionType = nReqType
    End Sub

    ''' <summary>
    ''' Swaps rather than just restoring: the live record becomes the new snapshot, so calling again
    ''' redoes the change. Does nothing unless the ReadyForUndo condition holds.
    ''' </summary>
    Sub UndoReqs()
        Dim tUndoReqs As Requirements.Reqs
        If mbBackupMade = True And mnActionTypePrev <> enReqType.RQ_Undefined Then
            tUndoReqs = BackupGet()
            mtReqs = Requirements.ReqsGet()
            Requirements.ReqsSet(tUndoReqs)
        End If
    End Sub

    Function ReadyForUndo() As Boolean
        If mbBackupMade = True And mnActionTypePrev <> enReqType.RQ_Undefined Then Return True Else Return False
    End Function

    Sub Swap_sng(ByRef sValA As Single, ByRef sValB As Single)
        Dim sTemp As Single
        sTemp = sValA
        sValA = sValB
        sValB = sTemp
    End Sub

    Sub Swap_int(ByRef nValA As Short, ByRef nValB As Short)
        Dim nTemp As Short
        nTemp = nValA
        nValA = nValB
        nValB = nTemp
    End Sub

End Module
#End Region
