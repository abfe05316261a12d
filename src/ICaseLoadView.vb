Imports TALMEBEX.Finance.CaseLoad.Interface.BusinessEntities

''' <summary>
''' Contract for a screen showing one caseload. The two BindData overloads differ only in
''' whether the current record or the record with the given ID is bound.
''' </summary>
Public Interface ICaseLoadView
    ''' <summary>
    ''' Reassociates the current CaseLoad with the view, updates the datasources, and clears any pending 
    ''' delete operations.
    ''' </summary>
    Sub BindData()

    ''' <summary>
    ''' Reassociates the CaseLoad specified by the ID with the view, updates the datasources, and clears any pending 
    ''' delete operations.
    ''' </summary>
    Sub BindData(ByVal newID As Guid)

    ''' <summary>
    ''' Sets the focus to the first control...or the textbox for contact first name. Using begin invoke to make 
    ''' sure that the paint message has cleared.  Otherwise the focus can get lost during the shift event.
    ''' </summary>
    Sub SetFocus()

    ''' <summary>
    ''' Removes all validation information
    ''' </summary>
    Sub PrepareToClose()

    ''' <summary>
    ''' When the caseload is being displayed in inquire only mode, the textboxes are readonly.
    ''' </summary>
    Sub MakeReadOnly(ByVal value As Boolean)

    Sub PrepareToSave()

    ''' <summary>
    ''' This property is read-only, so another record is shown by calling BindData(newID), not
    ''' by assigning it here.
    ''' </summary>
    ReadOnly Property CurrentCaseLoad() As cCaseload

End Interface
