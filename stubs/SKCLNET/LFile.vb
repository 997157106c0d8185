' Stand-in for the licence component SKCLNET.LFile (its maker's, not served). It never licenses:
' it always reports a demo that has expired, refuses every key and fires no trigger. Naming a
' licence file raises StatusChanged; a licence file cannot be opened without its password, which
' raises Error instead.
Namespace SKCLNET

    Public Enum SKLFOPENFLAGS
        None
    End Enum

    Public Enum SKLFTYPES
        None
        Standard
    End Enum

    Public Enum SKSEMTYPES
        None
    End Enum

    Public Class LFile
        Inherits Control

        Private _lfName As String = ""
        Private ReadOnly _userNumbers As New Dictionary(Of Integer, Integer)
        Private ReadOnly _sessionCode As Integer = New Random().Next(10000, 100000)

        Public Event [Error]()
        Public Event StatusChanged(ByVal startup As Boolean)
        Public Event Trigger(ByVal event_num As Integer, ByVal event_data As Integer)

        Public Property CPAlgorithm As Integer
        Public Property CPAlgorithmDrive As String
        Public Property CPTolerance As Short
        Public Property DateFormat As String
        Public Property EZTrial As Boolean
        Public Property LFOpenFlags As SKLFOPENFLAGS
        Public Property LFPassword As String = ""
        Public Property LFType As SKLFTYPES
        Public Property SemPath As String
        Public Property SemPrefix As String
        Public Property SemType As SKSEMTYPES
        Public Property UseEZTrigger As Boolean
        Public Property UseLastUsedTime As Boolean
        Public Property ExecutionsAllowed As Integer
        Public Property ExpireDateSoft As String = "0/0/0"
        Public Property ExpireMode As String = ""
        Public ReadOnly Property LastErrorNumber As Integer
        Public ReadOnly Property LastErrorString As String = ""

        Public ReadOnly Property IsDemo As Boolean
            Get
                Return True
            End Get
        End Property

        Public ReadOnly Property IsExpired As Boolean
            Get
                Return True
            End Get
        End Property

        Public ReadOnly Property DaysLeft As Integer
            Get
                Return 0
            End Get
        End Property

        Public ReadOnly Property TCSessionCode As Integer
            Get
                Return _sessionCode
            End Get
        End Property

        Public ReadOnly Property CPCompNo As Integer
            Get
                Return Environment.MachineName.GetHashCode() And &HFFFFF
            End Get
        End Property

        ''' <summary>Naming a licence file opens it and reports its status.</summary>
        Public Property LFName As String
            Get
                Return _lfName
            End Get
            Set(ByVal value As String)
                _lfName = value
                If value = "" Then Return
                If LFPassword = "" Then
                    _LastErrorNumber = 1
                    _LastErrorString = "The licence file cannot be opened without its password"
                    RaiseEvent [Error]()
                Else
                    RaiseEvent StatusChanged(True)
                End If
            End Set
        End Property

        Public Function GetUserNumber(ByVal slot As Integer) As Integer
            Dim value As Integer
            _userNumbers.TryGetValue(slot, value)
            Return value
        End Function

        Public Sub SetUserNumber(ByVal slot As Integer, ByVal value As Integer)
            _userNumbers(slot) = value
        End Sub

        ''' <summary>Every key is refused.</summary>
        Public Sub TCode(ByVal key As Integer, ByVal key2 As Integer, ByVal sessionCode As Integer, ByVal computerNumber As Integer, ByVal flags As Integer)
            Throw New InvalidOperationException("The key is not valid")
        End Sub

        Public Sub CPAdd(ByVal kind As Integer, ByVal value As Integer)
        End Sub

        Public Sub GotoURL(ByVal window As Integer, ByVal flags As Integer, ByVal url As String)
            Console.WriteLine(url)
        End Sub
    End Class

End Namespace
