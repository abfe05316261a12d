Imports TALMEBEX.Infrastructure.Interface.BusinessEntities

Namespace [Interface].BusinessEntities

    ''' <summary>
    ''' A caseload for one effective date with its agency rows, and the totals and texts the screen
    ''' shows for it.
    ''' </summary>
    Public Class cCaseload
        Inherits BusinessEntity

        Public Sub New()
            MyBase.New()
        End Sub

        ''' <summary>
        ''' A new caseload with a new ID, effective today.
        ''' </summary>
        Public Sub New(ByVal isNew As Boolean)
            MyBase.New(isNew)
            ID = Guid.NewGuid()
            EffectiveDt = Date.Today
        End Sub

        Public Property ID As Guid
        Public Property EffectiveDt As Date
        Public Property ExperimentalIn As Boolean
        Public Property Comment As String
        Public Property InsertStfpID As Guid
        Public Property InsertDt As Date
        Public Property ModifyStfpID As Guid
        Public Property ModifyDt As Date
        Public Property cLocalAgencyCaseloadList As New ClientList(Of cLocalAgencyCaseload)
        Public Property cLocalAgencyCaseloadDeletedList As New ClientList(Of cLocalAgencyCaseload)

        ' Display only: local times, user name and date texts of the stored stamps.
        Public Property LocalInsertDt As Date
        Public Property LocalModifiedDt As Date
        Public Property ModifiedUserName As String
        Public Property ModifiedDate As String
        Public Property LocalModifiedDate As String

        ' Screen values that the presenter's LoadValues works out.
        Public Property PreviousAllocationDate As String
        Public Property TotalEligible As Decimal
        Public Property TotalPreviousAllocation As Decimal
        Public Property TotalParticipation As Decimal
        Public Property TotalAllocation As Decimal
        Public Property TotalWaiting As Decimal
        Public Property TotalPreviousFoodCost As String
        Public Property TotalFoodCost As String
        Public Property Achievement As String
        ''' <summary>Date text of the latest change to the caseload or its rows.</summary>
        Public Property ModifiedDt As String
        ''' <summary>Name of the user who made that change.</summary>
        Public Property ModifiedUser As String

        ''' <summary>The effective date as the navigator shows it, e.g. "07/01/2024".</summary>
        Public ReadOnly Property EffectiveDtString As String
            Get
                Return EffectiveDt.ToString("MM/dd/yyyy")
            End Get
        End Property

        Public ReadOnly Property TotalEligibleFormatted As String
            Get
                Return TotalEligible.ToString("N0")
            End Get
        End Property

        Public ReadOnly Property TotalPreviousAllocationFormatted As String
            Get
                Return TotalPreviousAllocation.ToString("N0")
            End Get
        End Property

        Public ReadOnly Property TotalParticipationFormatted As String
            Get
                Return TotalParticipation.ToString("N0")
            End Get
        End Property

        Public ReadOnly Property TotalAllocationFormatted As String
            Get
                Return TotalAllocation.ToString("N0")
            End Get
        End Property

        Public ReadOnly Property TotalWaitingFormatted As String
            Get
                Return TotalWaiting.ToString("N0")
            End Get
        End Property

    End Class

End Namespace
