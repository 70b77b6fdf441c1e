Namespace Cylaza.Mediware.CAS.Core
    Public Class InvestigationBLL
        ''' <summary>
        ''' Returns every column of the matching request rows. PrintPreview uses only the first row
        ''' and its mr_slno.
        ''' </summary>
        Public Function GetMRIRequest(sPtNo As String, sDoCode As String, sVisitNo As String) As DataTable
            Return GetDataTable("SELECT * FROM mri_request WHERE mr_ptno = @p0 AND mr_docode = @p1 AND mr_visitno = @p2", sPtNo, sDoCode, sVisitNo)
        End Function

        ''' <summary>
        ''' lSlNo is a request's mr_slno; each returned row is one study code saved for that
        ''' request.
        ''' </summary>
        Public Function GetMRIStudies(lSlNo As Long) As DataTable
            Return GetDataTable("SELECT mri_code FROM mri_request_study WHERE mr_slno = @p0", lSlNo)
        End Function

        ' sType: R routine, S special, O others.
        Public Function GetMRIMaster(sType As String) As DataTable
            ' Rows come back ordered by code, which fixes the order in which PrintPreview lists a
            ' type's studies.
            Return GetDataTable("SELECT mri_code, mri_desc FROM mri_master WHERE mri_type = @p0 ORDER BY mri_code", sType)
        End Function

        ' Inserts the first request of a patient, doctor and visit, updates it after that, and replaces its studies.
        Public Function SaveMRIRequest(dto As MRIRequestDTO, MRIRoutine() As String, MRISpecial() As String, MRIOther() As String) As Boolean
            ' The connection and the transaction are disposed together. If an exception skips
            ' Commit, disposing the transaction rolls back the update or insert and the study
            ' rows, so a failed save leaves no request behind.
            Using con As NpgsqlConnection = OpenConnection(), trans As NpgsqlTransaction = con.BeginTransaction()
                Try
                    ' The same array feeds both the UPDATE and the INSERT, so @p0 to @p8 mean the
                    ' same in each. An AppDate left at Date.MinValue is stored as NULL, which the
                    ' print later shows as an empty appointment date.
                    Dim values() As Object = {dto.Ptno, dto.Docode, dto.Visitno, dto.ReqDate, IIf(dto.AppDate = Date.MinValue, DBNull.Value, dto.AppDate), dto.ClinicalFindings, dto.Diagnosis, dto.Other, dto.Implant}
                    ' RETURNING yields the mr_slno of the updated row. When no row matches,
                    ' ExecuteScalar returns Nothing, and that is what sends control to the insert.
                    Dim slno As Object = CreateCommand(con, "UPDATE mri_request SET mr_reqdate = @p3, mr_appdate = @p4, mr_history = @p5, diagnosis = @p6, others = @p7, mettalicimplant = @p8 WHERE mr_ptno = @p0 AND mr_docode = @p1 AND mr_visitno = @p2 RETURNING mr_slno", values).ExecuteScalar()
                    If slno Is Nothing Then
                        slno = CreateCommand(con, "INSERT INTO mri_request (mr_ptno, mr_docode, mr_visitno, mr_reqdate, mr_appdate, mr_history, diagnosis, others, mettalicimplant) VALUES (@p0, @p1, @p2, @p3, @p4, @p5, @p6, @p7, @p8) RETURNING mr_slno", values).ExecuteScalar()
                    End If
                    ' Removing every study row first makes the saved list exactly the arrays
                    ' given. A save with R01 and R02 followed by one with R03 leaves only R03.
                    CreateCommand(con, "DELETE FROM mri_request_study WHERE mr_slno = @p0", slno).ExecuteNonQuery()
                    ' The routine, special and other arrays are inserted in that order under one
                    ' slno. If any insert throws, the catch below answers False and nothing is
                    ' committed.
                    For Each sCode As String In MRIRoutine.Concat(MRISpecial).Concat(MRIOther)
                        CreateCommand(con, "INSERT INTO mri_request_study (mr_slno, mri_code) VALUES (@p0, @p1)", slno, sCode).ExecuteNonQuery()
                    Next
                    trans.Commit()
                    Return True
                Catch ex As Exception
                    ' Errors are logged with no user or page. The caller gets False instead of the
                    ' exception.
                    Dim objGen As New GenFunction
                    objGen.AddToLogFile("Method : SaveMRIRequest , Exception: " & ex.Message, ex, "", "")
                    Return False
                End Try
            End Using
        End Function
    End Class
End Namespace
