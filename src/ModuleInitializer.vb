' Loads the caseload module by adding a child ControlledWorkItem whose controller is
' ModuleController, then calling its Run.
Imports TALMEBEX.Finance.CaseLoad.Constants
Imports TALMEBEX.Infrastructure.Interface
Imports TALMEBEX.Infrastructure.Layout
Imports Microsoft.Practices.CompositeUI
Imports Microsoft.Practices.CompositeUI.ComponentModel
Imports Microsoft.Practices.CompositeUI.Utility
Imports Microsoft.Practices.CompositeUI.SmartParts
Imports Microsoft.Practices.ObjectBuilder

Public Class ModuleInitializer
    Inherits ModuleInit

#Region "Initialization"

    ''' <summary>
    ''' ObjectBuilder uses this constructor and injects the root WorkItem as a service dependency.
    ''' </summary>
    <InjectionConstructor()> _
    Sub New(<ServiceDependency()> ByVal rootWorkItem As WorkItem)
        MyBase.New()
        _rootWorkItem = rootWorkItem
    End Sub

    Public Overrides Sub Load()
        MyBase.Load()
        _rootWorkItem.WorkItems.AddNew(Of ControlledWorkItem(Of ModuleController))().Controller.Run()
    End Sub

#End Region

#Region "Class Variables "

    Private _rootWorkItem As WorkItem

#End Region

End Class
