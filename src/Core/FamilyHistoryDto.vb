Namespace Cylaza.Sysatro.CAS.Core
    ' The patient's parents and siblings, as the Family History page saves them.
    Public Class FamilyHistoryDto
        Public Property PtNo As String
        Public Property UserCode As String
        ''' <summary>
        ''' The tests store "L" or "D" here, and the page ticks its Living or Diceased box from it.
        ''' </summary>
        Public Property MothersLiveDiceaseStatus As String
        Public Property FathersLiveDiceaseStatus As String
        Public Property MothersDiceasedReason As String
        Public Property FathersDiceasedReason As String
        ''' <summary>
        ''' Counts left unset stay 0 and are written as 0.
        ''' </summary>
        Public Property NumberOfLivingBros As Integer
        Public Property NumberOfDiceasedBros As Integer
        Public Property BrothersDiceasedReason As String
        Public Property NumberOfLivingSrs As Integer
        Public Property NumberOfDiceasedSrs As Integer
        Public Property SistersDiceasedReason As String
    End Class
End Namespace
