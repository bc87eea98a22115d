' Exposes a query table's ResultRange as a script element that yields a range. Unlike the other
' resolvers here, it derives from AbstractExcelCollectionResolver. Its metadata still follows the
' same shape: one nested action registered in InitializeMetadata, plus Name, TypeId and type id
' properties. The action is chosen when the preceding element produced a query table, and its
' Execute reads the property and wraps it as a range result.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
   Public Class ResultRangeResolver
       Inherits AbstractExcelCollectionResolver

       Public Sub New()
       End Sub

       Protected Overrides Sub InitializeMetadata()
           'mapping actions
           Dim action = New action_querytable_resultrange(New ResolverActionAttributes())
           ' One action only, so a query table is the single accepted subject and a range the
           ' single result.
           _actions.Add(action)
       End Sub

       Public Overrides ReadOnly Property Name() As String
           Get
               Return "ResultRange"
           End Get
       End Property

       Public Overrides ReadOnly Property SubjectTypeIds() As String
           Get
               Return ExcelQueryTableType.Id
           End Get
       End Property

       Public Overrides ReadOnly Property ResultTypeIds() As String
           Get
               Return ExcelRangeType.Id
           End Get
       End Property

       Public Shared ReadOnly Property Id() As String
           Get
               Return "excel.resultrange"
           End Get
       End Property

       Public Overrides ReadOnly Property TypeId() As String
           Get
               Return Id
           End Get
       End Property

       Public Overrides ReadOnly Property ImageKeys() As String
           Get
               Return "resultrange"
           End Get
       End Property

       Public Class action_querytable_resultrange
           Inherits ElementResolverAction

           Public Sub New(ByVal attributes As ResolverActionAttributes)
               ' The declared result is the range type, matching ResultTypeIds on the resolver.
               MyBase.New("querytable", attributes, ExcelQueryTableType.Id, ExcelRangeType.Id)
           End Sub

           Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
               ' Compares the previous result's type id with the query table id; any other subject
               ' is rejected.
               Return accessor.prev.result.TypeId = ExcelQueryTableType.Id
           End Function

           Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
               Dim subject = accessor.prev.result.Obj
               ' Execute never checks isSettingValue, so the property is read regardless of how
               ' the element is used.
               Dim objresult = subject.ResultRange
               ' Wrapping the value as a range result lets later elements that expect a range act
               ' on it, such as Resize, whose range action checks for this type id.
               accessor.result = ExcelRangeType.Result(objresult)
               accessor.resolved = True
               Return accessor.result
           End Function
       End Class
   End Class
