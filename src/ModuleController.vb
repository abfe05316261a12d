' Starts the caseload module inside its work item. Run registers the entity translators, then runs
' the remaining setup steps. The translators share one staff id and user-name map read from the
' login service, plus a session id for the data set translator. An event subscription shows the
' caseload view in the main workspace when "nodeCaseload" is published, passing a header and view
' name.
Imports TALMEBEX.Infrastructure
Imports TALMEBEX.Infrastructure.Interface
Imports TALMEBEX.Infrastructure.Library
Imports TALMEBEX.Finance.CaseLoad.EntityTranslators
Imports TALMEBEX.Finance.CaseLoad.Constants
Imports TALMEBEX.Infrastructure.Interface.Services
Imports TALMEBEX.LoginController.Interface.Services
Imports Microsoft.Practices.CompositeUI
Imports Microsoft.Practices.CompositeUI.EventBroker
Imports Microsoft.Practices.CompositeUI.Utility
Imports Microsoft.Practices.CompositeUI.SmartParts
Imports TALMEBEX.Infrastructure.Layout

Public Class ModuleController
    Inherits WorkItemController

#Region "Initialization"

    ''' <summary>
    ''' Translators are registered before the remaining setup steps run.
    ''' </summary>
    Public Overloads Overrides Sub Run()
        RegisterEntityTranslators()
        AddServices()
        ExtendMenu()
        ExtendToolStrip()
        AddViews()
    End Sub

    Private Sub AddServices()

    End Sub

    Private Sub ExtendMenu()

    End Sub

    Private Sub ExtendToolStrip()

    End Sub

    Private Sub AddViews()

    End Sub

#End Region

    ''' <summary>
    ''' Runs on the UI thread. e.First becomes the view's header text and e.Second its view name.
    ''' Because view is typed Object, both assignments are late-bound and resolved at run time. The
    ''' view is then removed from the work item's SmartParts collection.
    ''' </summary>
    <EventSubscription("nodeCaseload", Thread:=ThreadOption.UserInterface)> _
     Public Sub OnShowCaseLoad(ByVal sender As Object, ByVal e As EventArgs(Of String, String))
        Dim view As Object = ShowViewInWorkspace(Of CaseLoadView)("MainWorkspace")
        view.HeaderText = e.First
        view.ViewName = e.Second
        Me.WorkItem.SmartParts.Remove(view)
    End Sub
#Region "Entity Translator"

    Private Sub RegisterEntityTranslators()

        ' Passing True makes Get throw if the service is not registered, instead of returning
        ' Nothing.
        Dim loginService As ILoginService = WorkItem.Services.Get(Of ILoginService)(True)
        Dim stfpId As Guid = loginService.GetStfpID()
        Dim sessionId As Guid = loginService.GetSessionID()
        Dim userNames As Dictionary(Of Guid, String) = loginService.GetUserNames()

        Dim translatorService As IEntityTranslatorService = WorkItem.Services.Get(Of IEntityTranslatorService)(True)
        ' The six translators built with stfpId and userNames share this one snapshot. While those
        ' values are non-empty, they need not create a LoginService of their own.
        translatorService.RegisterEntityTranslator(New CaseloadTranslator(stfpId, userNames))
        translatorService.RegisterEntityTranslator(New ParticipantManPartReadOnlyTranslator(stfpId, userNames))
        translatorService.RegisterEntityTranslator(New LocalAgencyCaseloadTranslator(stfpId, userNames))
        translatorService.RegisterEntityTranslator(New FTERatioClinicTranslator(stfpId, userNames))

        translatorService.RegisterEntityTranslator(New ThreeMonCostTranslator(stfpId, userNames))
        translatorService.RegisterEntityTranslator(New TwelveMonCostTranslator(stfpId, userNames))


        translatorService.RegisterEntityTranslator(New CaseLoadDataSetTranslator(sessionId))
    End Sub


#End Region

End Class
