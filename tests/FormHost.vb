Imports MySqlConnector

''' <summary>
''' Opens HMViewApps as the hospital's main program does, on the database and the web API
''' stand-in that the test command started (HM_DB and HM_API), with rows that a test puts in.
''' </summary>
Friend Module FormHost
    Friend Sub Exec(ByVal sSql As String, ParamArray values As Object())
        Using cn As New MySqlConnection(Environment.GetEnvironmentVariable("HM_DB")), cmd As New MySqlCommand(sSql, cn)
            For i As Integer = 0 To values.Length - 1
                cmd.Parameters.AddWithValue("@p" & i, values(i))
            Next
            cn.Open()
            cmd.ExecuteNonQuery()
        End Using
    End Sub

    Friend Sub Consultants(ParamArray names As String())
        Exec("delete from hmapp")
        Exec("delete from hmconsultants")
        For i As Integer = 0 To names.Length - 1
            Exec("insert into hmconsultants (consid,consname) values (@p0,@p1)", i + 1, names(i))
        Next
    End Sub

    Friend Sub Appointment(ByVal nAppId As Integer, ByVal dApp As Date, ByVal nConsId As Integer, ByVal sDrName As String, ByVal nHour As Integer, Optional ByVal nCancel As Object = Nothing)
        Exec("insert into hmapp (appid,patientname,mrno,appdate,drname,consid,iscancel,napptimeampm,napptimehr,napptimemn) values (@p0,@p1,@p2,@p3,@p4,@p5,@p6,1,@p7,0)",
             nAppId, "Patient " & nAppId, "MR" & nAppId, dApp, sDrName, nConsId, If(nCancel, DBNull.Value), nHour)
    End Sub

    Friend Function OpenForm() As HMViewApps
        DLLModule.sMenudesc = "Appointments"
        DLLModule.sCompName = "City Hospital"
        DLLModule.sUserId = "admin"
        DLLModule.sAccess = "1111"
        DLLModule.sFormpara = ""
        DBFunctions.dsnCompType = "MariaDB"
        DBFunctions.dsnCompStr = Environment.GetEnvironmentVariable("HM_DB")
        HMWebAPIs.sWebAPIUrl = Environment.GetEnvironmentVariable("HM_API")
        Return New HMViewApps
    End Function

    ''' <summary>
    ''' Runs the form's message loop and does the steps one per timer tick; the form closes after
    ''' the last. Each step's tick starts the next one's timer first, so that a step that opens a
    ''' modal window leaves the next step to run in that window's loop. An exception in a step
    ''' closes the windows and is thrown again here.
    ''' </summary>
    Friend Sub RunForm(ByVal frm As HMViewApps, ParamArray steps As Action())
        Dim nStep As Integer = 0
        Dim failure As Exception = Nothing
        Dim nextStep As Action = Nothing
        Dim pending As Timer = Nothing

        nextStep = Sub()
                       Dim t As New Timer With {.Interval = 100}
                       pending = t
                       AddHandler t.Tick, Sub()
                                              t.Dispose()
                                              If nStep >= steps.Length Then
                                                  frm.Close()
                                              Else
                                                  nStep += 1
                                                  nextStep()
                                                  Try
                                                      steps(nStep - 1)()
                                                  Catch ex As Exception
                                                      failure = ex
                                                      CloseOthers(Nothing)
                                                  End Try
                                              End If
                                          End Sub
                       t.Start()
                   End Sub
        nextStep()
        Application.Run(frm)
        ' A step that failed leaves its successor's timer, which must not run in the next loop.
        pending.Dispose()
        If failure IsNot Nothing Then Throw New Exception("A step failed", failure)
    End Sub

    ''' <summary>Closes the open windows but frm (all of them for Nothing), and names their types.</summary>
    Friend Function CloseOthers(ByVal frm As HMViewApps) As String
        Dim sNames As String = ""

        For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
            If f IsNot frm Then
                sNames &= f.GetType().Name & " "
                f.Close()
            End If
        Next
        Return sNames
    End Function
End Module
