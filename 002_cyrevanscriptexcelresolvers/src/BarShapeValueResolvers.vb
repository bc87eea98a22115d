' Three resolvers declared on the bar-shape type, whose type resolver is in XlBarShapeResolver.vb,
' return fixed integers: xlBox returns 0, xlConeToMax returns 5 and xlConeToPoint returns 4. Each
' class is exported to MEF as an IElementResolver and adds one nested action_noparam that carries
' the Constant flag. The action accepts only a parameterless accessor. It then puts a new integer
' Result on the accessor, sets resolved to True and returns that Result.
Imports System.ComponentModel.Composition

Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class xlBoxResolver
  Inherits cyrevan.script.excel.resolvers.AbstractExcelResolver

  Protected Overrides Sub InitializeMetadata()
    ' The Constant flag separates this value resolver from the XlBarShape type resolver, which
    ' passes 0.
    Dim action As New action_noparam(ResolverActionAttributes.Constant)
    _actions.Add(action)
  End Sub

  Public Overrides ReadOnly Property Name As String
    Get
      Return "xlBox"
    End Get
  End Property

  Public Overrides ReadOnly Property ResultTypeIds As String
    Get
      Return IntegerType.Id
    End Get
  End Property
  Public Overrides ReadOnly Property SubjectTypeIds As String
    Get
      ' The subject is ExcelXlBarShapeType.Id, which is the ResultTypeIds of XlBarShapeResolver,
      ' so this value belongs to the type that resolver yields.
      Return ExcelXlBarShapeType.Id
    End Get
  End Property
  Public Shared Shadows ReadOnly Property Id As String
    Get
      ' The id adds the segment xlbox to excel.xlbarshape. Name keeps the mixed-case form xlBox.
      Return "excel.xlbarshape.xlbox"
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
      MyBase.New("noparam", attributes, ExcelXlBarShapeType.Id, IntegerType.Id)
    End Sub

    Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
      ' An accessor with arguments, for example xlBox(2), fails Has0Params and is not handled.
      If accessor.Has0Params Then
        Return True
      Else
        Return False
      End If
    End Function

    Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
      ' This returns the integer 0, wrapped in a Result like the other constants, so the 0 is a
      ' real value rather than an unset one.
      Dim result As Result = IntegerType.Result(0)
      accessor.result = result
      accessor.resolved = True
      Return accessor.result
    End Function
  End Class
End Class

<Export(GetType(IElementResolver))>
Public Class xlConeToMaxResolver
  Inherits cyrevan.script.excel.resolvers.AbstractExcelResolver

  Protected Overrides Sub InitializeMetadata()
    Dim action As New action_noparam(ResolverActionAttributes.Constant)
    _actions.Add(action)
  End Sub

  Public Overrides ReadOnly Property Name As String
    Get
      Return "xlConeToMax"
    End Get
  End Property

  Public Overrides ReadOnly Property ResultTypeIds As String
    Get
      Return IntegerType.Id
    End Get
  End Property
  Public Overrides ReadOnly Property SubjectTypeIds As String
    Get
      ' The subject is the same bar-shape type as for xlBox and xlConeToPoint.
      Return ExcelXlBarShapeType.Id
    End Get
  End Property
  Public Shared Shadows ReadOnly Property Id As String
    Get
      Return "excel.xlbarshape.xlconetomax"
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
      MyBase.New("noparam", attributes, ExcelXlBarShapeType.Id, IntegerType.Id)
    End Sub

    Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
      ' Only the parameter count is checked. Scope and context take no part in the decision.
      If accessor.Has0Params Then
        Return True
      Else
        Return False
      End If
    End Function

    Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
      ' This returns 5, which is one more than the 4 returned by xlConeToPoint below.
      Dim result As Result = IntegerType.Result(5)
      accessor.result = result
      accessor.resolved = True
      Return accessor.result
    End Function
  End Class
End Class

<Export(GetType(IElementResolver))>
Public Class xlConeToPointResolver
  Inherits cyrevan.script.excel.resolvers.AbstractExcelResolver

  Protected Overrides Sub InitializeMetadata()
    Dim action As New action_noparam(ResolverActionAttributes.Constant)
    _actions.Add(action)
  End Sub

  Public Overrides ReadOnly Property Name As String
    Get
      Return "xlConeToPoint"
    End Get
  End Property

  Public Overrides ReadOnly Property ResultTypeIds As String
    Get
      Return IntegerType.Id
    End Get
  End Property
  Public Overrides ReadOnly Property SubjectTypeIds As String
    Get
      ' This resolver shares its subject and result types with its two siblings. Name and Id are
      ' what make it distinct.
      Return ExcelXlBarShapeType.Id
    End Get
  End Property
  Public Shared Shadows ReadOnly Property Id As String
    Get
      ' TypeId returns this Shared id, so looking up the resolver by instance or by class gives
      ' the same string.
      Return "excel.xlbarshape.xlconetopoint"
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
      MyBase.New("noparam", attributes, ExcelXlBarShapeType.Id, IntegerType.Id)
    End Sub

    Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
      If accessor.Has0Params Then
        Return True
      Else
        Return False
      End If
    End Function

    Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
      ' This returns 4. As in every action in this file, result is set before resolved, and the
      ' stored Result is what gets returned.
      Dim result As Result = IntegerType.Result(4)
      accessor.result = result
      accessor.resolved = True
      Return accessor.result
    End Function
  End Class
End Class
