' Exposes XmlMapQuery on Excel worksheet objects and produces a range. One action is registered
' with three positional parameters. CanHandle accepts only a previous result typed as a worksheet.
' Execute forwards one, two or three parsed parameters to the worksheet's XmlMapQuery by late
' binding, then wraps the returned object as an ExcelRangeType result and marks the accessor
' resolved.
Imports System.ComponentModel.Composition

Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class XmlMapQueryResolver
    Inherits AbstractExcelCollectionResolver

    Protected Overrides Sub InitializeMetadata()
        Dim action = New action_worksheet_xmlmapquery(ResolverActionAttributes.None)

        ' XPath maps to param1, SelectionNamespaces to param2 and Map to param3, and Execute
        ' relies on this order when it forwards values.
        Dim p1 = New ElementResolverParameter("XPath", StringType.Id, False)
        action.Add(p1)
        Dim p2 = New ElementResolverParameter("SelectionNamespaces", ObjectType.Id, False)
        action.Add(p2)
        Dim p3 = New ElementResolverParameter("Map", ObjectType.Id, False)
        action.Add(p3)

        _actions.Add(action)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "XmlMapQuery"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelWorksheetType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return ExcelRangeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.xmlmapquery"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "xmlmapquery"
        End Get
    End Property

    ''' <summary>
    ''' The action's subject and result type ids repeat the resolver's worksheet and range ids, so
    ''' CanHandle and the declared metadata agree.
    ''' </summary>
    Public Class action_worksheet_xmlmapquery
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("worksheet", attributes, ExcelWorksheetType.Id, ExcelRangeType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelWorksheetType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' The checks run from one parameter up to three, and the first true check picks the
            ' call form. If none holds, XmlMapQuery is not called and accessor.result is returned
            ' as it was.
            If accessor.Has1Params() Then
                Dim item As Object = accessor.prev.result.Obj
                Dim prm1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                ' Each value has already gone through ParseAccessorParam, and the member is then
                ' resolved by name at run time on the worksheet object.
                Dim r As Object = item.XmlMapQuery(prm1)
                accessor.result = ExcelRangeType.Result(r)
                accessor.resolved = True
            ElseIf accessor.Has2Params() Then
                Dim item As Object = accessor.prev.result.Obj
                Dim prm1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim prm2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim r As Object = item.XmlMapQuery(prm1, prm2)
                accessor.result = ExcelRangeType.Result(r)
                accessor.resolved = True
            ElseIf accessor.Has3Params() Then
                Dim item As Object = accessor.prev.result.Obj
                Dim prm1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim prm2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim prm3 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                ' Only the three-parameter branch passes Map, and it is always the third argument.
                Dim r As Object = item.XmlMapQuery(prm1, prm2, prm3)
                accessor.result = ExcelRangeType.Result(r)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class
End Class
