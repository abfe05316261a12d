Imports TALMEBEX.Infrastructure.Interface.BusinessEntities

Namespace [Interface].BusinessEntities

    ''' <summary>
    ''' One local agency's row of a caseload: counts, allocations and costs, plus the values the
    ''' grid shows. The five columns the user edits raise PropertyChanged so a bound list reports
    ''' the change.
    ''' </summary>
    <HasSelfValidation()> _
    Public Class cLocalAgencyCaseload
        Inherits BusinessEntity

        Private _newAllocationNr As Integer?

        Public Sub New()
            MyBase.New()
        End Sub

        ''' <summary>
        ''' A new row with a new ID for the given caseload and agency.
        ''' </summary>
        Public Sub New(ByVal isNew As Boolean, ByVal caseId As Guid, ByVal laId As Guid)
            MyBase.New(isNew)
            ID = Guid.NewGuid()
            Case_ID = caseId
            LA_ID = laId
        End Sub

        Public Property ID As Guid
        Public Property Case_ID As Guid
        Public Property LA_ID As Guid
        Public Property WomenNr As Integer
        Public Property InfantNr As Integer
        Public Property ChildNr As Integer
        Public Property WaitingListNr As Integer
        Public Property PrevAllocationNr As Integer?
        Public Property PrevCost As Decimal?
        Public Property Part12Mn As Decimal?
        Public Property Cost12Mn As Decimal?
        Public Property Cost3Mn As Decimal?
        Public Property FTERatio As Decimal?
        Public Property NewCost As Decimal?
        Public Property InsertStfpID As Guid
        Public Property InsertDt As Date
        Public Property ModifyStfpID As Guid
        Public Property ModifyDt As Date

        ' Display only: local times, user name and date texts of the stored stamps.
        Public Property LocalInsertDt As Date
        Public Property LocalModifiedDt As Date
        Public Property ModifiedUserName As String
        Public Property ModifiedDate As String
        Public Property LocalModifiedDate As String

        ''' <summary>The agency's federal number (sort key of the grid).</summary>
        Public Property LaId As Integer
        Public Property LaName As String
        Public Property PreviousPercentage As String
        Public Property NewPercentage As String
        Public Property AchievementPercentage As String

        ''' <summary>Edited in the grid; raises PropertyChanged only when the value changes.</summary>
        Public Property NewAllocationNr As Integer?
            Get
                Return _newAllocationNr
            End Get
            Set(ByVal value As Integer?)
                If Not Nullable.Equals(_newAllocationNr, value) Then
                    _newAllocationNr = value
                    OnPropertyChanged("NewAllocationNr")
                End If
            End Set
        End Property

        ''' <summary>The grid's name for WomenNr.</summary>
        Public Property LaWomen As Integer
            Get
                Return WomenNr
            End Get
            Set(ByVal value As Integer)
                If WomenNr <> value Then
                    WomenNr = value
                    OnPropertyChanged("LaWomen")
                End If
            End Set
        End Property

        ''' <summary>The grid's name for InfantNr.</summary>
        Public Property LaInfant As Integer
            Get
                Return InfantNr
            End Get
            Set(ByVal value As Integer)
                If InfantNr <> value Then
                    InfantNr = value
                    OnPropertyChanged("LaInfant")
                End If
            End Set
        End Property

        ''' <summary>The grid's name for ChildNr.</summary>
        Public Property LaChild As Integer
            Get
                Return ChildNr
            End Get
            Set(ByVal value As Integer)
                If ChildNr <> value Then
                    ChildNr = value
                    OnPropertyChanged("LaChild")
                End If
            End Set
        End Property

        ''' <summary>The grid's name for WaitingListNr.</summary>
        Public Property LaWaiting As Integer
            Get
                Return WaitingListNr
            End Get
            Set(ByVal value As Integer)
                If WaitingListNr <> value Then
                    WaitingListNr = value
                    OnPropertyChanged("LaWaiting")
                End If
            End Set
        End Property

        ''' <summary>NewCost as text, e.g. "$22,650"; Nothing when NewCost has no value.</summary>
        Public Property LaNewCost As String
            Get
                Return FormatCost(NewCost)
            End Get
            Set(ByVal value As String)
                NewCost = ParseCost(value)
            End Set
        End Property

        ''' <summary>PrevCost as text, in the same form as LaNewCost.</summary>
        Public Property LaPrevCost As String
            Get
                Return FormatCost(PrevCost)
            End Get
            Set(ByVal value As String)
                PrevCost = ParseCost(value)
            End Set
        End Property

        ''' <summary>
        ''' New Alloc may not be left empty: message 9042 with the agency's name.
        ''' </summary>
        <SelfValidation()> _
        Public Sub ValidateNewAllocation(ByVal results As ValidationResults)
            If Not NewAllocationNr.HasValue Then
                results.AddResult(New WICValidationResult(9042, Me, "NewAllocationNr", LaName))
            End If
        End Sub

        Private Shared Function FormatCost(ByVal value As Decimal?) As String
            If value.HasValue Then Return value.Value.ToString("$###,###,###,##0")
            Return Nothing
        End Function

        Private Shared Function ParseCost(ByVal value As String) As Decimal?
            If String.IsNullOrEmpty(value) Then Return Nothing
            Return CDec(value)
        End Function

    End Class

End Namespace
