Namespace Algorithm_Tool
''' <summary>
''' One search result, with the same values in the same order as FoundLog. Two results are equal
''' when all five values are, the hash compared by its bytes, so foundHashes.Contains finds a
''' result that is already listed.
''' </summary>
Public Class HashBase
    Private ReadOnly hash As Byte()
    Private ReadOnly type As Form1.SecurityType
    Private ReadOnly hashstart As Long
    Private ReadOnly calculationstart As Integer
    Private ReadOnly calculationlength As Integer

    Public Sub New(ByVal hash As Byte(), ByVal type As Form1.SecurityType, ByVal hashstart As Long, ByVal calculationstart As Integer, ByVal calculationlength As Integer)
        Me.hash = hash
        Me.type = type
        Me.hashstart = hashstart
        Me.calculationstart = calculationstart
        Me.calculationlength = calculationlength
    End Sub

    Public Overrides Function Equals(ByVal obj As Object) As Boolean
        Dim other As HashBase = TryCast(obj, HashBase)
        Return other IsNot Nothing AndAlso type = other.type AndAlso hashstart = other.hashstart AndAlso calculationstart = other.calculationstart AndAlso calculationlength = other.calculationlength AndAlso hash.SequenceEqual(other.hash)
    End Function

    Public Overrides Function GetHashCode() As Integer
        Return hashstart.GetHashCode() Xor calculationstart Xor calculationlength
    End Function
End Class
End Namespace
