' Three resolvers expose the background values of the type declared in XlBackgroundResolver.vb as
' plain integers. Each has SubjectTypeIds set to ExcelXlBackgroundType.Id and ResultTypeIds set to
' IntegerType.Id. Each adds one action that carries the Constant flag and is exported to MEF as an
' IElementResolver. When that action is called with no parameters, it wraps a fixed integer in a
' new Result, stores it on the accessor, marks the accessor resolved and returns it. The values
' are -4105, 3 and 2.
Imports System.ComponentModel.Composition

Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class xlBackgroundAutomaticResolver
  Inherits cyrevan.script.excel.resolvers.AbstractExcelResolver

  Protected Overrides Sub InitializeMetadata()
    ' The Constant attribute is set here, while the XlBackground type resolver passes 0.
    Dim action As New action_noparam(ResolverActionAttributes.Constant)
    _actions.Add(action)
  End Sub

  Public Overrides ReadOnly Property Name As String
    Get
      Return "xlBackgroundAutomatic"
    End Get
  End Property

  Public Overrides ReadOnly Property ResultTypeIds As String
    Get
      Return IntegerType.Id
    End Get
  End Property
  Public Overrides ReadOnly Property SubjectTypeIds As String
    Get
      ' The subject is the background type, so this value is declared on the background type
      ' rather than on the Excel type directly.
      Return ExcelXlBackgroundType.Id
    End Get
  End Property
  ''' <summary>
  ''' The id starts with excel.xlbackground, which is the id of XlBackgroundResolver, and adds this
  ''' constant's lowercase name.
  ''' </summary>
  Public Shared Shadows ReadOnly Property Id As String
    Get
      Return "excel.xlbackground.xlbackgroundautomatic"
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
      ' The subject and result ids here mirror the outer class's SubjectTypeIds and ResultTypeIds.
      MyBase.New("noparam", attributes, ExcelXlBackgroundType.Id, IntegerType.Id)
    End Sub

    Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
      ' Calls with one or more parameters fail Has0Params, and the action returns False for them.
      If accessor.Has0Params Then
        Return True
      Else
        Return False
      End If
    End Function

    Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
      ' The only negative value among these resolvers is -4105, and it is passed unchanged to
      ' IntegerType.Result.
      Dim result As Result = IntegerType.Result(-4105)
      accessor.result = result
      accessor.resolved = True
      Return accessor.result
    End Function
  End Class
End Class

<Export(GetType(IElementResolver))>
Public Class xlBackgroundOpaqueResolver
  Inherits cyrevan.script.excel.resolvers.AbstractExcelResolver

  Protected Overrides Sub InitializeMetadata()
    Dim action As New action_noparam(ResolverActionAttributes.Constant)
    _actions.Add(action)
  End Sub

  Public Overrides ReadOnly Property Name As String
    Get
      Return "xlBackgroundOpaque"
    End Get
  End Property

  Public Overrides ReadOnly Property ResultTypeIds As String
    Get
      Return IntegerType.Id
    End Get
  End Property
  Public Overrides ReadOnly Property SubjectTypeIds As String
    Get
      ' The subject is the same background type as the other two resolvers in this file.
      Return ExcelXlBackgroundType.Id
    End Get
  End Property
  Public Shared Shadows ReadOnly Property Id As String
    Get
      ' The dotted id excel.xlbackground.xlbackgroundopaque places this constant under the
      ' excel.xlbackground type resolver.
      Return "excel.xlbackground.xlbackgroundopaque"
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
      MyBase.New("noparam", attributes, ExcelXlBackgroundType.Id, IntegerType.Id)
    End Sub

    Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
      ' CanHandle depends on Has0Params only. It ignores the resolver, scope and context
      ' arguments.
      If accessor.Has0Params Then
        Return True
      Else
        Return False
      End If
    End Function

    Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
      ' This returns 3. The integer 3 is also returned by xlSeriesAxisResolver, whose subject type
      ' is different.
      Dim result As Result = IntegerType.Result(3)
      accessor.result = result
      accessor.resolved = True
      Return accessor.result
    End Function
  End Class
End Class

<Export(GetType(IElementResolver))>
Public Class xlBackgroundTransparentResolver
  Inherits cyrevan.script.excel.resolvers.AbstractExcelResolver

  Protected Overrides Sub InitializeMetadata()
    Dim action As New action_noparam(ResolverActionAttributes.Constant)
    _actions.Add(action)
  End Sub

  Public Overrides ReadOnly Property Name As String
    Get
      Return "xlBackgroundTransparent"
    End Get
  End Property

  Public Overrides ReadOnly Property ResultTypeIds As String
    Get
      Return IntegerType.Id
    End Get
  End Property
  Public Overrides ReadOnly Property SubjectTypeIds As String
    Get
      ' The subject is the background type id, the same as for the automatic and opaque constants.
      Return ExcelXlBackgroundType.Id
    End Get
  End Property
  Public Shared Shadows ReadOnly Property Id As String
    Get
      Return "excel.xlbackground.xlbackgroundtransparent"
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
      MyBase.New("noparam", attributes, ExcelXlBackgroundType.Id, IntegerType.Id)
    End Sub

    Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
      ' This is the same zero-parameter test used by the sibling actions, so a call with arguments
      ' is not handled here.
      If accessor.Has0Params Then
        Return True
      Else
        Return False
      End If
    End Function

    Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
      ' This returns 2. A new Result is made on each Execute, and the accessor's result and
      ' resolved fields are overwritten on each call.
      Dim result As Result = IntegerType.Result(2)
      accessor.result = result
      accessor.resolved = True
      Return accessor.result
    End Function
  End Class
End Class
