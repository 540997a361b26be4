' Stand-in for the maker's separate reminders program (RMP3lib.RMPLibrary.clsEvent): one dated event.
Namespace RMP3lib.RMPLibrary

    Public Class clsEvent

        Private mIDCode As String
        Private mDueDate As Date
        Private mDescription As String
        Private mEmail As String
        Private mDaysLeft As Integer

        Friend Sub New(ByVal IDCode As String, ByVal DueDate As Date, ByVal Description As String, ByVal Email As String)
            mIDCode = IDCode
            mDueDate = DueDate
            mDescription = Description
            mEmail = Email
            RefreshDaysLeft()
        End Sub

        ''' <summary>Days from today to the due date (0 = due today).</summary>
        Friend Sub RefreshDaysLeft()
            mDaysLeft = CInt((mDueDate.Date - Today).TotalDays)
        End Sub

        Public ReadOnly Property IDCode() As String
            Get
                Return mIDCode
            End Get
        End Property

        Public ReadOnly Property DueDate() As Date
            Get
                Return mDueDate
            End Get
        End Property

        Public ReadOnly Property DaysLeft() As Integer
            Get
                Return mDaysLeft
            End Get
        End Property

        Public ReadOnly Property DescSingleLine() As String
            Get
                Return mDescription.Replace(vbCr, " ").Replace(vbLf, " ")
            End Get
        End Property

        ''' <summary>Events come from the local file only, never from a shared database.</summary>
        Public ReadOnly Property FromSharedDB() As Boolean
            Get
                Return False
            End Get
        End Property

        Friend ReadOnly Property Email() As String
            Get
                Return mEmail
            End Get
        End Property

    End Class

End Namespace
