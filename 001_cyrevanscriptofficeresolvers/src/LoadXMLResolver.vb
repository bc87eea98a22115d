' Exposes a load-XML call on a custom XML part object to the script engine as one resolver with
' one action. The class is exported through MEF as an IElementResolver. InitializeMetadata
' registers the action and its single string parameter. CanHandle admits the step only when the
' preceding result carries the custom XML part type id. Execute makes the late-bound call and
' stores a Boolean-typed result on the accessor, and the metadata properties report those same two
' type ids.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class LoadXMLResolver
    Inherits AbstractOfficeResolver

    Public Class action_customxmlpart_loadxml
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("customxmlpart", attributes, OfficeCustomXMLPartType.Id, BooleanType.Id)
        End Sub

        ''' <summary>
        ''' Only the type id of the previous step's result is checked; the other arguments are not
        ''' used.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = OfficeCustomXMLPartType.Id Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim parent As Object = accessor.prev.result.Obj
            ' Declared As Object, so the late-bound call below passes whatever ParseAccessorParam
            ' produced with no compile-time conversion.
            Dim xML As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
            Dim result As Object
            result = parent.LoadXML(xML)
            accessor.result = BooleanType.Result(result)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Protected Overrides Sub InitializeMetadata()
        Dim action As New action_customxmlpart_loadxml(ResolverActionAttributes.None)
        Dim parameter As New ElementResolverParameter("XML", StringType.Id, False)
        action.Add(parameter)
        _actions.Add(action)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "LoadXML"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeCustomXMLPartType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return BooleanType.Id
        End Get
    End Property

    Public Overloads Shared ReadOnly Property Id() As String
        Get
            Return "office.loadxml"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "loadxml"
        End Get
    End Property
End Class
