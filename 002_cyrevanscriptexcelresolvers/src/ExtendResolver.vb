' Lets a script call Extend on a series collection with up to three arguments and returns the
' call's result as a generic object. MEF exposes the class as an IElementResolver.
' InitializeMetadata registers one action and declares Source, Rowcol and CategoryLabels. That
' action accepts a step only when the previous result carries the series collection type id.
' Execute then forwards the parsed arguments late bound to the live object.
Imports cyrevan.script.common

'# Extend
'- Excel TypeDefs: SeriesCollection
' | Object             | signature    | impl  | description                      |
' | SeriesCollection   |              | done  | Extends the series source range  |
'                          and adds data from rows or         |
'                          columns in the range
<System.ComponentModel.Composition.Export(GetType(IElementResolver))> _
Public Class ExtendResolver
    Inherits AbstractExcelResolver
    Public Class action_seriescollection_extend
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The result type is ObjectType, the same id ResultTypeIds returns, so whatever Extend
            ' returns is passed on untyped.
            MyBase.New("seriescollection", attributes, ExcelSeriesCollectionType.Id, ObjectType.Id)
        End Sub
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If (accessor.prev.result.TypeId = ExcelSeriesCollectionType.Id) Then
                Return True
            End If
            Return False
        End Function
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' Dispatch is by argument count: one argument calls Extend(Source), two add Rowcol,
            ' and three add CategoryLabels. Each argument goes through
            ' ScriptUtils.ParseAccessorParam before the call. When none of the three checks holds,
            ' no branch runs, and the accessor's existing result comes back with resolved
            ' unchanged.
            If (accessor.Has1Params) Then
                Dim value As Object = accessor.prev.result.Obj
                Dim param1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim newValue = value.Extend(param1)
                accessor.result = ObjectType.Result(newValue)
                accessor.resolved = True
            ElseIf (accessor.Has2Params) Then
                Dim value As Object = accessor.prev.result.Obj
                Dim param1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim newValue = value.Extend(param1, param2)
                accessor.result = ObjectType.Result(newValue)
                accessor.resolved = True
            ElseIf (accessor.Has3Params) Then
                Dim value As Object = accessor.prev.result.Obj
                Dim param1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim param3 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim newValue = value.Extend(param1, param2, param3)
                accessor.result = ObjectType.Result(newValue)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class

    Protected Overrides Sub InitializeMetadata()
        ' All three parameters are declared as ObjectType and Optional False. Their order, Source,
        ' Rowcol, CategoryLabels, is the position order in which Execute passes them to Extend.
        Dim action As New action_seriescollection_extend(ResolverActionAttributes.None)
        'SeriesCollection.Extend Source, Rowcol, CategoryLabels
        '                               Name             TypeId                        Optional  DefaultValue
        action.Add(New ElementResolverParameter("Source", ObjectType.Id, False))
        action.Add(New ElementResolverParameter("Rowcol", ObjectType.Id, False))
        action.Add(New ElementResolverParameter("CategoryLabels", ObjectType.Id, False))
        _actions.Add(action)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "Extend"
        End Get
    End Property

    ' Define subject type ids for this resolver
    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            ' This is a single type id, unlike the comma-joined list in the Export resolver.
            Return ExcelSeriesCollectionType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return ObjectType.Id
        End Get
    End Property

    ' Define resolver Id
    Public Overloads Shared ReadOnly Property Id As String
        Get
            ' TypeId returns this same shared string.
            Return "excel.extend"
        End Get
    End Property

    ' Define resolver Id
    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "extend"
        End Get
    End Property

End Class
