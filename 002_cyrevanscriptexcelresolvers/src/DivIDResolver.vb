' Gives scripts read access to the DivID string of an Excel publish object. One action with no
' parameters is registered. CanHandle requires the preceding result to be a publish object.
' Execute reads the property late-bound and wraps it as a StringType result.
Imports System.ComponentModel.Composition

Imports cyrevan.script.common
Imports cyrevan.script.office

<Export(GetType(IElementResolver))> _
Public Class DivIDResolver
    Inherits AbstractExcelResolver

    Public Overrides ReadOnly Property Name As String
        Get
            Return "DivID"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelPublishObjectType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return StringType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.divid"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "divid"
        End Get
    End Property

    Protected Overrides Sub InitializeMetadata()
        Dim action1 As action_publishobject_divid

        ' No parameters are declared, and Execute never checks isSettingValue, so it always reads.
        ' There is no assignment branch like the one in the DisplayZeros resolver.
        action1 = New action_publishobject_divid(ResolverActionAttributes.None)
        Me._actions.Add(action1)
    End Sub

    Public Class action_publishobject_divid
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("publishobject", attributes, ExcelPublishObjectType.Id, StringType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As common.IElementResolver, scope As common.Scope, context As common.ElementContext, accessor As common.ElementAccessor) As Boolean
            ' Acceptance depends only on the previous result's type id matching the publish-object
            ' type.
            If accessor.prev.result.TypeId = ExcelPublishObjectType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As common.IElementResolver, scope As common.Scope, context As common.ElementContext, accessor As common.ElementAccessor) As Object
            Dim oobj As Object
            Dim result As Object

            oobj = accessor.prev.result.Obj

            ' oobj is Object, so DivID is looked up at run time on whatever the previous result
            ' holds.
            result = oobj.DivID

            ' The value is converted with CStr before wrapping, unlike the numeric resolvers,
            ' which pass the raw object.
            accessor.result = StringType.Result(CStr(result))
            accessor.resolved = True

            Return accessor.result
        End Function
    End Class
End Class
