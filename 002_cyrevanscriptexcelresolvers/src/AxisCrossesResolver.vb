' Two resolvers, both exported to MEF, work as a pair. XlAxisCrossesResolver applies to the Excel
' type and yields a Result that is marked only with the axis-crosses type id.
' xlAxisCrossesMinimumResolver is declared on that same axis-crosses type and yields the integer
' 4. Because the constant's SubjectTypeIds equals the type resolver's ResultTypeIds, the constant
' belongs to the type that the type resolver produces. Each resolver registers one nested action
' in InitializeMetadata, and that action's CanHandle accepts only an accessor that has no
' parameters.
Imports System.ComponentModel.Composition

Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class xlAxisCrossesMinimumResolver
  Inherits cyrevan.script.excel.resolvers.AbstractExcelResolver

  Protected Overrides Sub InitializeMetadata()
    ' The Constant flag marks this action as a fixed value. XlAxisCrossesResolver passes 0 for its
    ' action instead.
    Dim action As New action_noparam(ResolverActionAttributes.Constant)
    _actions.Add(action)
  End Sub

  Public Overrides ReadOnly Property Name As String
    Get
      Return "xlAxisCrossesMinimum"
    End Get
  End Property

  Public Overrides ReadOnly Property ResultTypeIds As String
    Get
      Return IntegerType.Id
    End Get
  End Property
  Public Overrides ReadOnly Property SubjectTypeIds As String
    Get
      Return ExcelXlAxisCrossesType.Id
    End Get
  End Property
  ''' <summary>
  ''' Shadows hides the base class's Id, so this Shared value can be read from the class without an
  ''' instance. TypeId passes the same string to instance callers. The id adds one dotted segment to
  ''' excel.xlaxiscrosses, the id of the type resolver below.
  ''' </summary>
  Public Shared Shadows ReadOnly Property Id As String
    Get
      Return "excel.xlaxiscrosses.xlaxiscrossesminimum"
    End Get
  End Property
  Public Overrides ReadOnly Property TypeId As String
    Get
      Return Id
    End Get
  End Property
  Public Overrides ReadOnly Property ImageKeys As String
    Get
      Return "constant"
    End Get
  End Property
  Public Class action_noparam
    Inherits ElementResolverAction

    Public Sub New(attributes As ResolverActionAttributes)
      ' The subject and result ids given here repeat SubjectTypeIds and ResultTypeIds on the outer
      ' class. If one is edited without the other, the action and its resolver declare different
      ' types.
      MyBase.New("noparam", attributes, ExcelXlAxisCrossesType.Id, IntegerType.Id)
    End Sub

    ''' <summary>
    ''' A call with any argument, such as xlAxisCrossesMinimum(1), fails Has0Params, so this action
    ''' declines it.
    ''' </summary>
    Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
      If accessor.Has0Params Then
        Return True
      Else
        Return False
      End If
    End Function

    Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
      ' A new integer Result holding 4 is built on each call, so no Result instance is shared
      ' between calls.
      Dim result As Result = IntegerType.Result(4)
      accessor.result = result
      accessor.resolved = True
      Return accessor.result
    End Function
  End Class
End Class

<Export(GetType(IElementResolver))>
Public Class XlAxisCrossesResolver
  Inherits cyrevan.script.excel.resolvers.AbstractExcelResolver

  Protected Overrides Sub InitializeMetadata()
    Dim action As New action_noparam(0)
    _actions.Add(action)
  End Sub

  Public Overrides ReadOnly Property Name As String
    Get
      Return "XlAxisCrosses"
    End Get
  End Property

  Public Overrides ReadOnly Property ResultTypeIds As String
    Get
      Return ExcelXlAxisCrossesType.Id
    End Get
  End Property
  Public Overrides ReadOnly Property SubjectTypeIds As String
    Get
      Return ExcelType.Id
    End Get
  End Property
  Public Shared Shadows ReadOnly Property Id As String
    Get
      Return "excel.xlaxiscrosses"
    End Get
  End Property
  Public Overrides ReadOnly Property TypeId As String
    Get
      Return Id
    End Get
  End Property
  Public Overrides ReadOnly Property ImageKeys As String
    Get
      Return "xlaxiscrosses"
    End Get
  End Property
  Public Class action_noparam
    Inherits ElementResolverAction

    Public Sub New(attributes As ResolverActionAttributes)
      MyBase.New("noparam", attributes, ExcelType.Id, ExcelXlAxisCrossesType.Id)
    End Sub

    Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
      If accessor.Has0Params Then
        Return True
      Else
        Return False
      End If
    End Function

    Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
      ' Only TypeId is set and no value is stored. The Result therefore stands for the
      ' axis-crosses type itself, which is the subject type of xlAxisCrossesMinimumResolver.
      Dim result As New Result
      result.TypeId = ExcelXlAxisCrossesType.Id
      accessor.result = result
      accessor.resolved = True
      Return accessor.result
    End Function
  End Class
End Class
