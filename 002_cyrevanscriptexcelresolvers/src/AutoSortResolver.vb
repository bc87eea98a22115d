' Lets scripts call the AutoSort method of an Excel PivotField with two, three or four arguments.
' InitializeMetadata declares the four parameters in call order. Execute parses each supplied
' accessor parameter with ScriptUtils.ParseAccessorParam and passes the values by position through
' late binding. The result is the PivotField itself, so further calls can chain on it.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class AutoSortResolver
  Inherits AbstractExcelResolver

#Region " Initialization Metadata "

  Protected Overrides Sub InitializeMetadata()

    ' PivotField
    Dim action As New action_pivotfield_autosort(ResolverActionAttributes.NONE)
    ' Parameters are added in the order in which Execute passes them: Order, Field, PivotLine,
    ' CustomSubtotal. Reordering them here would misdescribe param1 through param4.
    Dim param As New ElementResolverParameter("Order", IntegerType.Id, False)
    action.Add(param)
    param = New ElementResolverParameter("Field", StringType.Id, False)
    action.Add(param)
    ' PivotLine and CustomSubtotal are typed as plain objects, so any parsed value is forwarded
    ' unchanged.
    param = New ElementResolverParameter("PivotLine", ObjectType.Id, False)
    action.Add(param)
    param = New ElementResolverParameter("CustomSubtotal", ObjectType.Id, False)
    action.Add(param)
    Me._actions.Add(action)

  End Sub

#End Region

#Region " Metadata "

  Public Overrides ReadOnly Property Name() As String
    Get
      Return "AutoSort"
    End Get
  End Property

  Public Overrides ReadOnly Property SubjectTypeIds() As String
    Get
      Return ExcelPivotFieldType.Id
    End Get
  End Property

  Public Overrides ReadOnly Property ResultTypeIds() As String
    Get
      ' EmptyType is declared as the result, yet Execute hands back the PivotField so that
      ' chaining works.
      Return EmptyType.Id
    End Get
  End Property
#End Region

#Region " Resolver Actions "

  ' PivotField Actions
  Public Class action_pivotfield_autosort
    Inherits ElementResolverAction
    Public Sub New(ByVal attributes As ResolverActionAttributes)
      MyBase.New("pivotfield", attributes, ExcelPivotFieldType.Id, EmptyType.Id)
    End Sub

    Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
      If accessor.prev.result.TypeId = ExcelPivotFieldType.Id Then
        Return True
      End If
      Return False
    End Function

    Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
      ' These locals are shared by every branch; pivot and subtotal stay unassigned in the shorter
      ' calls.
      Dim pi_auto_sort As Object, order As Object, field As Object, pivot As Object, subtotal As Object
      ' The branches are chosen by argument count. Two params give AutoSort(order, field), three
      ' add the pivot line, and four add the custom subtotal.
      If (accessor.Has2Params) Then
        pi_auto_sort = accessor.prev.result.Obj
        order = ScriptUtils.ParseAccessorParam(accessor.param1)
        field = ScriptUtils.ParseAccessorParam(accessor.param2)
        pi_auto_sort.AutoSort(order, field)
        ' The PivotField is returned instead of a method result, so the script keeps the same
        ' subject.
        accessor.result = accessor.prev.result
        accessor.resolved = True
      ElseIf (accessor.Has3Params) Then
        pi_auto_sort = accessor.prev.result.Obj
        order = ScriptUtils.ParseAccessorParam(accessor.param1)
        field = ScriptUtils.ParseAccessorParam(accessor.param2)
        pivot = ScriptUtils.ParseAccessorParam(accessor.param3)
        pi_auto_sort.AutoSort(order, field, pivot)
        accessor.result = accessor.prev.result
        accessor.resolved = True
      ElseIf (accessor.Has4Params) Then
        pi_auto_sort = accessor.prev.result.Obj
        order = ScriptUtils.ParseAccessorParam(accessor.param1)
        field = ScriptUtils.ParseAccessorParam(accessor.param2)
        pivot = ScriptUtils.ParseAccessorParam(accessor.param3)
        subtotal = ScriptUtils.ParseAccessorParam(accessor.param4)
        pi_auto_sort.AutoSort(order, field, pivot, subtotal)
        accessor.result = accessor.prev.result
        accessor.resolved = True
      End If
      ' If none of the counts match, no call is made, resolved is left unchanged, and whatever
      ' accessor.result already holds is returned.
      Return accessor.result
    End Function
  End Class

#End Region

#Region " TypeId "
  ''' <summary>
  ''' This is the shared key for this resolver; TypeId returns it for access through an instance.
  ''' </summary>
  Public Shared Shadows ReadOnly Property Id() As String
    Get
      Return "excel.autosort"
    End Get
  End Property

  Public Overrides ReadOnly Property TypeId() As String
    Get
      Return Id
    End Get
  End Property

#End Region

#Region " UI Metadata "

  Public Overrides ReadOnly Property ImageKeys() As String
    Get
      Return "autosort"
    End Get
  End Property

#End Region


End Class
