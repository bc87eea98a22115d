' Exposes RefreshData for two Excel real-time-data subjects. An IRtdServer object takes one
' argument and returns a value, while an RTD object takes none and returns nothing.
' InitializeMetadata builds the first action, attaches one object-typed parameter to it and then
' registers it, and it registers the second action without parameters. Each action checks the
' previous result's type id, calls RefreshData through late binding and wraps the outcome. The
' server action reads its argument from accessor.param1.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common


<Export(GetType(IElementResolver))> _
Public Class RefreshDataResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        Dim a1 = New action_irtdserver_refreshdata(ResolverActionAttributes.None)
        ' Declares one parameter with an empty name and the object type id. The third constructor
        ' argument is False.
        Dim p1 As New ElementResolverParameter("", ObjectType.Id, False)
        ' The parameter is added to the action before the action goes into _actions. This matches
        ' the single argument that the server action's Execute passes.
        a1.Add(p1)
        _actions.Add(a1)
        _actions.Add(New action_rtd_refreshdata(ResolverActionAttributes.None))
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "RefreshData"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' Joins the two subject ids with a comma, server first and then RTD, one for each
            ' action.
            Return ExcelIRtdServerType.Id & "," & ExcelRTDType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            ' Advertised as object even though the rtd action declares EmptyType as its result;
            ' only the irtdserver action produces an object.
            Return ObjectType.Id
        End Get
    End Property


    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.refreshdata"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "refreshdata"
        End Get
    End Property


    Public Class action_irtdserver_refreshdata
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("irtdserver", attributes, ExcelIRtdServerType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Accepts only results typed as ExcelIRtdServerType.Id, which keeps it apart from the
            ' parameterless rtd action.
            If accessor.prev.result.TypeId = ExcelIRtdServerType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim xobj1 As Object = accessor.prev.result.Obj
            ' The declared parameter arrives as param1 and is converted by
            ' ScriptUtils.ParseAccessorParam before the call.
            Dim v1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
            ' The argument and the return value are both untyped Object, and the call is resolved
            ' at run time.
            Dim t As Object = xobj1.RefreshData(v1)
            accessor.result = ObjectType.Result(t)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Public Class action_rtd_refreshdata
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Declares EmptyType as the result, which matches the empty result that Execute sets.
            MyBase.New("rtd", attributes, ExcelRTDType.Id, EmptyType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelRTDType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim xobj1 As Object = accessor.prev.result.Obj
            ' Called with no arguments, unlike the server action; any return value is ignored in
            ' favour of an empty result.
            xobj1.RefreshData()
            accessor.result = EmptyType.Result()
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class
