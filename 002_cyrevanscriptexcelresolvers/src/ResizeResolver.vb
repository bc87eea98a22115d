' Provides a Resize script element for two subjects: a list object, which is resized with no value
' passed on, and a range, which yields the resized range. InitializeMetadata registers both
' actions together with their declared parameters. The list object action takes a Range parameter;
' the range action takes RowSize and ColumnSize. CanHandle picks an action by the previous
' element's result type. Execute then parses arguments from accessor.param1 and param2 with
' ScriptUtils.ParseAccessorParam before calling Resize on the wrapped object.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
   Public Class ResizeResolver
       Inherits AbstractExcelResolver

       Public Sub New()
       End Sub

       Protected Overrides Sub InitializeMetadata()
           'mapping actions
           Dim listObjectAction = New action_listobject_resize(New ResolverActionAttributes())
           ' The list object parameter is typed as an Excel range. Every parameter declared in
           ' this file passes False as the third constructor argument.
           Dim rangeParam = New ElementResolverParameter("Range", ExcelRangeType.Id, False)
           listObjectAction.Add(rangeParam)
           _actions.Add(listObjectAction)

           Dim rangeAction = New action_range_resize(New ResolverActionAttributes())
           ' RowSize and ColumnSize are declared with the generic object type, so nothing here
           ' checks that they are numbers; they reach Resize as parsed.
           Dim rowSizeParam = New ElementResolverParameter("RowSize", ObjectType.Id, False)
           rangeAction.Add(rowSizeParam)
           Dim columnSizeParam = New ElementResolverParameter("ColumnSize", ObjectType.Id, False)
           rangeAction.Add(columnSizeParam)
           _actions.Add(rangeAction)
       End Sub

       Public Overrides ReadOnly Property Name() As String
           Get
               Return "Resize"
           End Get
       End Property

       Public Overrides ReadOnly Property SubjectTypeIds() As String
           Get
               Return ExcelListObjectType.Id & "," & ExcelRangeType.Id
           End Get
       End Property

       Public Overrides ReadOnly Property ResultTypeIds() As String
           Get
               ' Two result ids are listed because the list object action yields empty while the
               ' range action yields a range.
               Return ExcelRangeType.Id & "," & EmptyType.Id
           End Get
       End Property

       Public Shared ReadOnly Property Id() As String
           Get
               Return "excel.resize"
           End Get
       End Property

       Public Overrides ReadOnly Property TypeId() As String
           Get
               Return Id
           End Get
       End Property

       Public Overrides ReadOnly Property ImageKeys() As String
           Get
               Return "resize"
           End Get
       End Property

       Public Class action_listobject_resize
           Inherits ElementResolverAction

           Public Sub New(ByVal attributes As ResolverActionAttributes)
               ' This action declares empty as its result type, unlike the range action below,
               ' which declares a range.
               MyBase.New("listobject", attributes, ExcelListObjectType.Id, cyrevan.script.common.EmptyType.Id)
           End Sub

           Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
               Return accessor.prev.result.TypeId = ExcelListObjectType.Id
           End Function

           Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
               Dim subject = accessor.prev.result.Obj
               ' The single argument is parsed from param1 and handed straight to Resize. The
               ' call's return value is not kept.
               Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
               subject.Resize(param1)
               accessor.result = EmptyType.Result()
               accessor.resolved = True
               Return accessor.result
           End Function
       End Class

       Public Class action_range_resize
           Inherits ElementResolverAction

           Public Sub New(ByVal attributes As ResolverActionAttributes)
               MyBase.New("range", attributes, ExcelRangeType.Id, ExcelRangeType.Id)
           End Sub

           Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
               Return accessor.prev.result.TypeId = ExcelRangeType.Id
           End Function

           Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
               ' Branches on how many arguments the script supplied and calls Resize with the same
               ' count. For example, with two arguments, param1 and param2 are each parsed and the
               ' call becomes Resize(param1, param2).
               If accessor.Has0Params Then
                   Dim subject = accessor.prev.result.Obj
                   Dim objresult = subject.Resize
                   ' The returned object is wrapped as a range result, so a following element,
                   ' including another Resize, can act on it.
                   accessor.result = ExcelRangeType.Result(objresult)
                   accessor.resolved = True
               ElseIf accessor.Has1Params Then
                   Dim subject = accessor.prev.result.Obj
                   Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                   Dim objresult = subject.Resize(param1)
                   accessor.result = ExcelRangeType.Result(objresult)
                   accessor.resolved = True
               ElseIf accessor.Has2Params Then
                   Dim subject = accessor.prev.result.Obj
                   Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                   Dim param2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                   Dim objresult = subject.Resize(param1, param2)
                   accessor.result = ExcelRangeType.Result(objresult)
                   accessor.resolved = True
               End If
               ' If the argument count is not 0, 1 or 2, no branch runs. resolved is left
               ' untouched and whatever accessor.result already held is returned.
               Return accessor.result
           End Function
       End Class
   End Class
