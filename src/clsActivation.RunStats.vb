Partial Public Class clsActivation

    ''' <summary>
    ''' Counts a run in the Runs Stats slots: a run in M1's month and year adds one to M1Runs;
    ''' a run in another month shifts every slot one place (the old M6 is dropped) and starts M1
    ''' with that month and one run.
    ''' </summary>
    Friend Sub RecordProgramRunStats(ByVal RunDateTime As Date)
        With m_PSettingsINI
            If .M1Month = CStr(RunDateTime.Month) And .M1Year = CStr(RunDateTime.Year) Then
                .M1Runs = CStr(Val(.M1Runs) + 1)
            Else
                .M6Month = .M5Month : .M6Year = .M5Year : .M6Runs = .M5Runs
                .M5Month = .M4Month : .M5Year = .M4Year : .M5Runs = .M4Runs
                .M4Month = .M3Month : .M4Year = .M3Year : .M4Runs = .M3Runs
                .M3Month = .M2Month : .M3Year = .M2Year : .M3Runs = .M2Runs
                .M2Month = .M1Month : .M2Year = .M1Year : .M2Runs = .M1Runs
                .M1Month = CStr(RunDateTime.Month) : .M1Year = CStr(RunDateTime.Year) : .M1Runs = "1"
            End If
        End With
    End Sub

End Class
