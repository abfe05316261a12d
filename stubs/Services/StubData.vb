' Stand-in for the databases behind the program's services: reads StubData.xml, the small data
' file shipped beside the running program, for the other stand-ins in this project.
Imports System.IO
Imports System.Reflection
Imports System.Xml

Namespace TALMEBEX.Stubs

    ''' <summary>
    ''' Reads the stand-ins' data file.
    ''' </summary>
    Public NotInheritable Class StubData

        Private Shared _root As XElement

        Private Sub New()
        End Sub

        ''' <summary>
        ''' The file's root element, read once per process.
        ''' </summary>
        Public Shared ReadOnly Property Root() As XElement
            Get
                If _root Is Nothing Then _root = XElement.Load(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "StubData.xml"))
                Return _root
            End Get
        End Property

        ''' <summary>
        ''' The elements of that name anywhere in the file, in file order.
        ''' </summary>
        Public Shared Function Elements(ByVal name As String) As IEnumerable(Of XElement)
            Return Root.Descendants(name)
        End Function

        ''' <summary>
        ''' A new T whose properties are set from the element's attributes of the same names;
        ''' attributes without a property are skipped.
        ''' </summary>
        Public Shared Function Read(Of T As New)(ByVal element As XElement) As T
            Dim result As New T
            For Each attr As XAttribute In element.Attributes()
                Dim prop As PropertyInfo = GetType(T).GetProperty(attr.Name.LocalName)
                If prop Is Nothing OrElse Not prop.CanWrite Then Continue For
                Dim valueType As Type = If(Nullable.GetUnderlyingType(prop.PropertyType), prop.PropertyType)
                Dim value As Object
                If valueType Is GetType(Guid) Then
                    value = New Guid(attr.Value)
                ElseIf valueType Is GetType(Date) Then
                    value = XmlConvert.ToDateTime(attr.Value, XmlDateTimeSerializationMode.RoundtripKind)
                ElseIf valueType Is GetType(Boolean) Then
                    value = XmlConvert.ToBoolean(attr.Value)
                Else
                    value = Convert.ChangeType(attr.Value, valueType, Globalization.CultureInfo.InvariantCulture)
                End If
                prop.SetValue(result, value, Nothing)
            Next
            Return result
        End Function

    End Class

End Namespace
