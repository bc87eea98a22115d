' Three resolvers model the Excel axis group. XlAxisGroupResolver applies to the Excel type and
' yields a Result that carries only the ExcelXlAxisGroupType id. xlPrimaryResolver and
' xlSecondaryResolver are declared on that id and yield the integers 1 and 2. Each class adds one
' nested action_noparam in InitializeMetadata and is exported to MEF as an IElementResolver. Each
' action's CanHandle accepts only a parameterless access, and its Execute writes a new Result to
' the accessor, sets resolved and returns that Result.
Imports System.ComponentModel.Composition

Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class XlAxisGroupResolver
  Inherits cyrevan.script.excel.resolvers.AbstractExcelResolver

  Protected Overrides Sub InitializeMetadata()
    ' The attribute argument is 0, with no Constant flag, because this action yields a typed
    ' Result rather than a fixed integer.
    Dim action As New action_noparam(0)
    _actions.Add(action)
  End Sub

  Public Overrides ReadOnly Property Name As String
    Get
      Return "XlAxisGroup"
    End Get
  End Property

  Public Overrides ReadOnly Property ResultTypeIds As String
    Get
      Return ExcelXlAxisGroupType.Id
    End Get
  End Property
  Public Overrides ReadOnly Property SubjectTypeIds As String
    Get
      ' The subject is the Excel type, so XlAxisGroup is reached from the Excel type and not from
      ' another enum type.
      Return ExcelType.Id
    End Get
  End Property
  ''' <summary>
  ''' The Shared id excel.xlaxisgroup is the prefix of excel.xlaxisgroup.xlprimary and
  ''' excel.xlaxisgroup.xlsecondary.
  ''' </summary>
  Public Shared Shadows ReadOnly Property Id As String
    Get
      Return "excel.xlaxisgroup"
    End Get
  End Property
  Public Overrides ReadOnly Property TypeId As String
    Get
      Return Id
    End Get
  End Property
  Public Overrides ReadOnly Property ImageKeys As String
    Get
      Return "xlaxisgroup"
    End Get
  End Property
  Public Class action_noparam
    Inherits ElementResolverAction

    Public Sub New(attributes As ResolverActionAttributes)
      ' The subject and result ids are the reverse of those on the constant actions below, which
      ' use ExcelXlAxisGroupType as subject and IntegerType as result.
      MyBase.New("noparam", attributes, ExcelType.Id, ExcelXlAxisGroupType.Id)
    End Sub

    Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
      If accessor.Has0Params Then
        Return True
      Else
        Return False
      End If
    End Function

    Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
      ' The Result gets no value, only a TypeId. That type id is the subject type of
      ' xlPrimaryResolver and xlSecondaryResolver.
      Dim result As New Result
      result.TypeId = ExcelXlAxisGroupType.Id
      accessor.result = result
      accessor.resolved = True
      Return accessor.result
    End Function
  End Class
End Class

<Export(GetType(IElementResolver))>
Public Class xlPrimaryResolver
  Inherits cyrevan.script.excel.resolvers.AbstractExcelResolver

  Protected Overrides Sub InitializeMetadata()
    ' The Constant attribute marks this as a fixed-value action, unlike the 0 used by
    ' XlAxisGroupResolver.
    Dim action As New action_noparam(ResolverActionAttributes.Constant)
    _actions.Add(action)
  End Sub

  Public Overrides ReadOnly Property Name As String
    Get
      Return "xlPrimary"
    End Get
  End Property

  Public Overrides ReadOnly Property ResultTypeIds As String
    Get
      Return IntegerType.Id
    End Get
  End Property
  Public Overrides ReadOnly Property SubjectTypeIds As String
    Get
      ' The subject is the axis-group type, which is the same id that XlAxisGroupResolver returns
      ' as its result type.
      Return ExcelXlAxisGroupType.Id
    End Get
  End Property
  Public Shared Shadows ReadOnly Property Id As String
    Get
      Return "excel.xlaxisgroup.xlprimary"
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
      MyBase.New("noparam", attributes, ExcelXlAxisGroupType.Id, IntegerType.Id)
    End Sub

    Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
      ' A parameterless access such as xlPrimary passes, and anything with arguments is declined.
      If accessor.Has0Params Then
        Return True
      Else
        Return False
      End If
    End Function

    Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
      ' This returns the integer 1. The sibling xlSecondary returns 2, so the two values in the
      ' group differ.
      Dim result As Result = IntegerType.Result(1)
      accessor.result = result
      accessor.resolved = True
      Return accessor.result
    End Function
  End Class
End Class

<Export(GetType(IElementResolver))>
Public Class xlSecondaryResolver
  Inherits cyrevan.script.excel.resolvers.AbstractExcelResolver

  Protected Overrides Sub InitializeMetadata()
    Dim action As New action_noparam(ResolverActionAttributes.Constant)
    _actions.Add(action)
  End Sub

  Public Overrides ReadOnly Property Name As String
    Get
      Return "xlSecondary"
    End Get
  End Property

  Public Overrides ReadOnly Property ResultTypeIds As String
    Get
      Return IntegerType.Id
    End Get
  End Property
  Public Overrides ReadOnly Property SubjectTypeIds As String
    Get
      ' This resolver uses the same subject type as xlPrimaryResolver. Name and Id tell them
      ' apart.
      Return ExcelXlAxisGroupType.Id
    End Get
  End Property
  Public Shared Shadows ReadOnly Property Id As String
    Get
      Return "excel.xlaxisgroup.xlsecondary"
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
      MyBase.New("noparam", attributes, ExcelXlAxisGroupType.Id, IntegerType.Id)
    End Sub

    Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
      ' Has0Params is the whole test, and the resolver, scope and context parameters are not read.
      If accessor.Has0Params Then
        Return True
      Else
        Return False
      End If
    End Function

    Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
      ' This returns 2. Each call builds a new Result and overwrites any earlier result on the
      ' accessor.
      Dim result As Result = IntegerType.Result(2)
      accessor.result = result
      accessor.resolved = True
      Return accessor.result
    End Function
  End Class
End Class
