' Exposes a query table's PostText value to script as a single read/write member. The class is
' exported through MEF as an IElementResolver, and InitializeMetadata registers one action. That
' action's CanHandle accepts the accessor only when the preceding element resolved to a query
' table. Execute then either reads the value into a String result, or, when the accessor is
' setting a value, writes the text and hands the query table back as the result.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

''' <summary>
''' QueryTable.PostText Resolver.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class PostTextResolver
    Inherits AbstractExcelResolver
    Protected Overrides Sub InitializeMetadata()
        ' This is the only action for this resolver, and it declares no parameters, so the member
        ' takes no arguments.
        Dim action As New action_querytable_posttext(0)
        _actions.Add(action)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "PostText"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelQueryTableType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return StringType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.posttext"
        End Get
    End Property

    ''' <summary>
    ''' Returns the shared Id so that lookups by type and lookups by instance see the same key.
    ''' </summary>
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return PostTextResolver.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "posttext"
        End Get
    End Property

    ''' <summary>
    ''' QueryTable.PostText Action.
    ''' </summary>
    Class action_querytable_posttext
        Inherits ElementResolverAction

        Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("querytable", attributes, ExcelQueryTableType.Id, StringType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Only the type id of the preceding result is compared, and a matching query table is
            ' accepted for both reading and writing.
            If accessor.prev.result.TypeId = ExcelQueryTableType.Id Then
                Return True
            End If
            Return False
        End Function

        ''' <summary>
        ''' Execute action.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                ' The text written is the value's StrVal after UndoubleQuotes, not the raw script
                ' value.
                Dim value As String = ScriptUtils.UndoubleQuotes(accessor.value.StrVal)
                Dim obj = accessor.prev.result.Obj
                obj.PostText = value
                ' Returning the previous result keeps the query table as the current element after
                ' an assignment, rather than the string just written.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim obj = accessor.prev.result.Obj
                Dim value As Object = obj.PostText
                ' A read yields a String-typed result built from CStr of PostText, which matches
                ' ResultTypeIds.
                accessor.result = StringType.Result(CStr(value))
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class
End Class
