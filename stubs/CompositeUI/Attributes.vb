' Stand-in for attributes of the Composite UI Application Block and ObjectBuilder: only the
' members that this program calls.

Namespace Microsoft.Practices.CompositeUI

    ''' <summary>
    ''' Marks a constructor parameter or property that the work item fills from its services.
    ''' </summary>
    <AttributeUsage(AttributeTargets.Parameter Or AttributeTargets.Property)> _
    Public Class ServiceDependencyAttribute
        Inherits Attribute
    End Class

    ''' <summary>
    ''' Base of a module that the shell loads.
    ''' </summary>
    Public MustInherit Class ModuleInit

        Public Overridable Sub Load()
        End Sub

    End Class

End Namespace

Namespace Microsoft.Practices.CompositeUI.SmartParts

    <AttributeUsage(AttributeTargets.Class)> _
    Public Class SmartPartAttribute
        Inherits Attribute
    End Class

End Namespace

Namespace Microsoft.Practices.ObjectBuilder

    ''' <summary>
    ''' Marks a property or parameter that receives a newly built object of its type.
    ''' </summary>
    <AttributeUsage(AttributeTargets.Parameter Or AttributeTargets.Property)> _
    Public Class CreateNewAttribute
        Inherits Attribute
    End Class

    ''' <summary>
    ''' Marks the constructor that the builder calls when a class has several.
    ''' </summary>
    <AttributeUsage(AttributeTargets.Constructor)> _
    Public Class InjectionConstructorAttribute
        Inherits Attribute
    End Class

End Namespace
