Imports Cylaza.Sysatro.CAS.Core
Imports Npgsql

Namespace Cylaza.Sysatro.CAS.Domain
    Public Class FamilyHistoryBLL
        ''' <summary>
        ''' An unknown patient gives zero rows; columns come back under their stored names, which
        ''' DataRow lookups match regardless of case.
        ''' </summary>
        Public Function LoadFamilyHistory(ByVal ptNo As String) As DataTable
            Return Fill("SELECT * FROM family_history WHERE pt_no = @p0", ptNo)
        End Function

        Public Function Create(ByVal dto As FamilyHistoryDto) As Boolean
            ' True only when one row is inserted; Values supplies the twelve values in the column
            ' order written here, so the two lists must change together.
            Return Execute("INSERT INTO family_history (mothersLiveDiceaseStatus, fathersLiveDiceaseStatus, mothersDiceasedReason, fathersDiceasedReason, numberOfLivingBros, numberOfDiceasedBros, brothersDiceasedReason, numberOfLivingSrs, numberOfDiceasedSrs, sistersDiceasedReason, user_code, pt_no) VALUES (@p0, @p1, @p2, @p3, @p4, @p5, @p6, @p7, @p8, @p9, @p10, @p11)", Values(dto)) = 1
        End Function

        Public Function Save(ByVal dto As FamilyHistoryDto) As Boolean
            ' Every column is overwritten, and True needs exactly one matched row, so without an
            ' earlier Create this returns False; fields left Nothing become NULL and unset counts
            ' become 0, so a brother count of 1 from Create is 0 after a Save that omits it.
            Return Execute("UPDATE family_history SET mothersLiveDiceaseStatus = @p0, fathersLiveDiceaseStatus = @p1, mothersDiceasedReason = @p2, fathersDiceasedReason = @p3, numberOfLivingBros = @p4, numberOfDiceasedBros = @p5, brothersDiceasedReason = @p6, numberOfLivingSrs = @p7, numberOfDiceasedSrs = @p8, sistersDiceasedReason = @p9, user_code = @p10 WHERE pt_no = @p11", Values(dto)) = 1
        End Function

        Private Function Values(ByVal dto As FamilyHistoryDto) As Object()
            ' Index i is bound as @pi, and PtNo must stay last because Save's WHERE uses @p11.
            Return {dto.MothersLiveDiceaseStatus, dto.FathersLiveDiceaseStatus, dto.MothersDiceasedReason, dto.FathersDiceasedReason, dto.NumberOfLivingBros, dto.NumberOfDiceasedBros, dto.BrothersDiceasedReason, dto.NumberOfLivingSrs, dto.NumberOfDiceasedSrs, dto.SistersDiceasedReason, dto.UserCode, dto.PtNo}
        End Function

        ' Each disease saved for the patient once, in saved order.
        Public Function LoadFamilyDiseaseHistory(ByVal ptNo As String) As DataTable
            ' GROUP BY folds a disease's relation rows into one row, and MIN(fd_slno) orders
            ' diseases by their earliest row, so rows saved as B, A, A give B then A.
            Return Fill("SELECT i.edn_slno, i.edc_desc FROM family_disease_history f JOIN emr_item i ON i.edn_slno = f.edn_slno WHERE f.pt_no = @p0 GROUP BY i.edn_slno, i.edc_desc ORDER BY MIN(f.fd_slno)", ptNo)
        End Function

        ' The relation rows of one disease, numbered 1..n as the grid's Remove command counts them.
        Public Function LoadFamilyDiseaseHistoryDetl(ByVal ptNo As String, ByVal ednSlno As Integer) As DataTable
            ' rowno restarts at 1 for this disease; for example, relations saved as 4 then 1 come
            ' back numbered 1 and 2.
            Return Fill("SELECT re_code, remarks, diagnosis_age AS diagonosis, death_age AS death, row_number() OVER (ORDER BY fd_slno) AS rowno FROM family_disease_history WHERE pt_no = @p0 AND edn_slno = @p1 ORDER BY fd_slno", ptNo, ednSlno)
        End Function

        ' In one transaction, the list replaces the patient's saved family disease rows.
        Public Function SaveDisease(ByVal list As List(Of FamilyDiseaseHistoryDto), ByVal opConsult As OpConsultDto) As Boolean
            Using connection As NpgsqlConnection = OpenConnection()
                Using transaction As NpgsqlTransaction = connection.BeginTransaction()
                    ' The delete keys on opConsult.PatientNo while the inserts use each row's
                    ' PtNo; an empty list leaves the patient with no rows.
                    NewCommand(connection, "DELETE FROM family_disease_history WHERE pt_no = @p0", {opConsult.PatientNo}).ExecuteNonQuery()
                    For Each row As FamilyDiseaseHistoryDto In list
                        ' Doctor, visit and visit date come from opConsult and are the same for
                        ' every row.
                        NewCommand(connection, "INSERT INTO family_disease_history (pt_no, edn_slno, re_code, remarks, diagnosis_age, death_age, user_code, do_code, visit_no, visit_date) VALUES (@p0, @p1, @p2, @p3, @p4, @p5, @p6, @p7, @p8, @p9)",
                                   {row.PtNo, row.DiseaseSlNo, row.RelationCode, row.Remarks, row.DiagnosisAge, row.DeathAge, row.UserCode, opConsult.DoctorCode, opConsult.VisitSlNo, opConsult.VisitDate}).ExecuteNonQuery()
                    Next
                    ' If any command throws, Commit is never reached and disposing the transaction
                    ' rolls back, so the delete is undone and the exception reaches the caller.
                    transaction.Commit()
                End Using
            End Using
            Return True
        End Function

        Public Function DeleteDisease(ByVal ptNo As String) As Boolean
            ' Returns True whatever the count, including when nothing was deleted.
            Execute("DELETE FROM family_disease_history WHERE pt_no = @p0", ptNo)
            Return True
        End Function
    End Class
End Namespace
