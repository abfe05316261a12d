' Stand-in for the security module's service: serves the permissions listed in StubData.xml.
Imports System.Xml
Imports TALMEBEX.Infrastructure.Interface
Imports TALMEBEX.SecurityController.Interface.Services

Namespace TALMEBEX.Stubs

    ''' <summary>
    ''' The permissions of the data file.
    ''' </summary>
    Public Class SecurityService
        Implements ISecurityService

        ''' <summary>
        ''' What may be done on the view at that local agency and clinic, or Nothing where no
        ''' permission is recorded.
        ''' </summary>
        Public Function GetUnitPermission(ByVal viewName As String, ByVal laId As Guid, ByVal clinicId As Guid) As IUnitAccess Implements ISecurityService.GetUnitPermission
            Dim found As XElement = StubData.Elements("Permission").FirstOrDefault(Function(p) p.@ViewName = viewName AndAlso New Guid(p.@LAID) = laId AndAlso New Guid(p.@ClinicID) = clinicId)
            If found Is Nothing Then Return Nothing
            Return New UnitAccess(XmlConvert.ToBoolean(found.@CanAdd), XmlConvert.ToBoolean(found.@CanEdit), XmlConvert.ToBoolean(found.@CanDelete))
        End Function

    End Class

    ''' <summary>
    ''' One recorded permission.
    ''' </summary>
    Public Class UnitAccess
        Implements IUnitAccess

        Public Sub New(ByVal canAdd As Boolean, ByVal canEdit As Boolean, ByVal canDelete As Boolean)
            Me.CanAdd = canAdd
            Me.CanEdit = canEdit
            Me.CanDelete = canDelete
        End Sub

        Public ReadOnly Property CanAdd As Boolean Implements IUnitAccess.CanAdd
        Public ReadOnly Property CanEdit As Boolean Implements IUnitAccess.CanEdit
        Public ReadOnly Property CanDelete As Boolean Implements IUnitAccess.CanDelete

    End Class

End Namespace
