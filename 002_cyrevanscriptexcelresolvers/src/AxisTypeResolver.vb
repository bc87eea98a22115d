' Four resolvers expose the Excel axis-type group to scripts. XlAxisTypeResolver applies to the
' Excel type and returns a Result that carries only the ExcelXlAxisTypeType id.
' xlCategoryResolver, xlValueResolver and xlSeriesAxisResolver are each declared on that id and
' return the integers 1, 2 and 3. Each class is exported to MEF as an IElementResolver and adds
' exactly one nested action_noparam in InitializeMetadata. That action matches only a
' parameterless access, and its Execute stores the Result on the accessor, marks the accessor
' resolved and returns the same object.
Imports System.ComponentModel.Composition

Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class XlAxisTypeResolver
  Inherits cyrevan.script.excel.resolvers.AbstractExcelResolver

  Protected Overrides Sub InitializeMetadata()
    ' The attributes argument is 0 here, not ResolverActionAttributes.Constant, because this entry
    ' yields a type rather than a fixed integer.
    Dim action As New action_noparam(0)
    _actions.Add(action)
  End Sub

  Public Overrides ReadOnly Property Name As String
    Get
      Return "XlAxisType"
    End Get
  End Property

  Public Overrides ReadOnly Property ResultTypeIds As String
    Get
      Return ExcelXlAxisTypeType.Id
    End Get
  End Property
  Public Overrides ReadOnly Property SubjectTypeIds As String
    Get
      Return ExcelType.Id
    End Get
  End Property
  ''' <summary>
  ''' Shadows replaces the inherited Id with a Shared one. The dotted string excel.xlaxistype is the
  ''' prefix of the ids of the three constants in this file.
  ''' </summary>
  Public Shared Shadows ReadOnly Property Id As String
    Get
      Return "excel.xlaxistype"
    End Get
  End Property
  Public Overrides ReadOnly Property TypeId As String
    Get
      Return Id
    End Get
  End Property
  ''' <summary>
  ''' Type resolvers use their own lowercase name as the image key, while the constants below use
  ''' constant.
  ''' </summary>
  Public Overrides ReadOnly Property ImageKeys As String
    Get
      Return "xlaxistype"
    End Get
  End Property
  ''' <summary>
  ''' Each resolver declares its own nested action_noparam. Nested class names are scoped to their
  ''' outer class, so the repeated name does not clash.
  ''' </summary>
  Public Class action_noparam
    Inherits ElementResolverAction

    Public Sub New(attributes As ResolverActionAttributes)
      MyBase.New("noparam", attributes, ExcelType.Id, ExcelXlAxisTypeType.Id)
    End Sub

    Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
      If accessor.Has0Params Then
        Return True
      Else
        Return False
      End If
    End Function

    Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
      ' The new Result gets a TypeId but no value. Its type id matches the SubjectTypeIds of
      ' xlCategoryResolver, xlValueResolver and xlSeriesAxisResolver.
      Dim result As New Result
      result.TypeId = ExcelXlAxisTypeType.Id
      accessor.result = result
      accessor.resolved = True
      Return accessor.result
    End Function
  End Class
End Class

<Export(GetType(IElementResolver))>
Public Class xlCategoryResolver
  Inherits cyrevan.script.excel.resolvers.AbstractExcelResolver

  Protected Overrides Sub InitializeMetadata()
    ' The Constant flag is set on this action, as it is on every value resolver in this file.
    Dim action As New action_noparam(ResolverActionAttributes.Constant)
    _actions.Add(action)
  End Sub

  Public Overrides ReadOnly Property Name As String
    Get
      Return "xlCategory"
    End Get
  End Property

  Public Overrides ReadOnly Property ResultTypeIds As String
    Get
      Return IntegerType.Id
    End Get
  End Property
  Public Overrides ReadOnly Property SubjectTypeIds As String
    Get
      ' The subject is the axis-type id rather than the Excel type, so xlCategory is declared on
      ' the XlAxisType type and is not a direct member of the Excel type.
      Return ExcelXlAxisTypeType.Id
    End Get
  End Property
  Public Shared Shadows ReadOnly Property Id As String
    Get
      Return "excel.xlaxistype.xlcategory"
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
      MyBase.New("noparam", attributes, ExcelXlAxisTypeType.Id, IntegerType.Id)
    End Sub

    Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
      ' Has0Params is the only test. A call such as xlCategory() with no arguments passes, and any
      ' call with arguments is declined.
      If accessor.Has0Params Then
        Return True
      Else
        Return False
      End If
    End Function

    Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
      ' This returns the integer 1. The three constants here return 1, 3 and 2, so within the
      ' axis-type group each value is distinct.
      Dim result As Result = IntegerType.Result(1)
      accessor.result = result
      accessor.resolved = True
      Return accessor.result
    End Function
  End Class
End Class

<Export(GetType(IElementResolver))>
Public Class xlSeriesAxisResolver
  Inherits cyrevan.script.excel.resolvers.AbstractExcelResolver

  Protected Overrides Sub InitializeMetadata()
    Dim action As New action_noparam(ResolverActionAttributes.Constant)
    _actions.Add(action)
  End Sub

  Public Overrides ReadOnly Property Name As String
    Get
      Return "xlSeriesAxis"
    End Get
  End Property

  Public Overrides ReadOnly Property ResultTypeIds As String
    Get
      Return IntegerType.Id
    End Get
  End Property
  Public Overrides ReadOnly Property SubjectTypeIds As String
    Get
      ' This resolver shares its subject and result ids with xlCategoryResolver. Only Name, Id and
      ' the integer returned tell the two apart.
      Return ExcelXlAxisTypeType.Id
    End Get
  End Property
  Public Shared Shadows ReadOnly Property Id As String
    Get
      Return "excel.xlaxistype.xlseriesaxis"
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
      MyBase.New("noparam", attributes, ExcelXlAxisTypeType.Id, IntegerType.Id)
    End Sub

    Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
      If accessor.Has0Params Then
        Return True
      Else
        Return False
      End If
    End Function

    Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
      ' This returns the integer 3. xlBackgroundOpaqueResolver also returns 3 under a different
      ' subject type, so the value alone does not show which constant produced it.
      Dim result As Result = IntegerType.Result(3)
      accessor.result = result
      accessor.resolved = True
      Return accessor.result
    End Function
  End Class
End Class

<Export(GetType(IElementResolver))>
Public Class xlValueResolver
  Inherits cyrevan.script.excel.resolvers.AbstractExcelResolver

  Protected Overrides Sub InitializeMetadata()
    Dim action As New action_noparam(ResolverActionAttributes.Constant)
    _actions.Add(action)
  End Sub

  Public Overrides ReadOnly Property Name As String
    Get
      Return "xlValue"
    End Get
  End Property

  Public Overrides ReadOnly Property ResultTypeIds As String
    Get
      Return IntegerType.Id
    End Get
  End Property
  Public Overrides ReadOnly Property SubjectTypeIds As String
    Get
      ' The subject is the same axis-type id as its two siblings, so all three values hang from
      ' one type.
      Return ExcelXlAxisTypeType.Id
    End Get
  End Property
  Public Shared Shadows ReadOnly Property Id As String
    Get
      Return "excel.xlaxistype.xlvalue"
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
      MyBase.New("noparam", attributes, ExcelXlAxisTypeType.Id, IntegerType.Id)
    End Sub

    Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
      If accessor.Has0Params Then
        Return True
      Else
        Return False
      End If
    End Function

    Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
      ' This returns the integer 2. The accessor's result is set before resolved is set to True,
      ' and the same object is then returned to the caller.
      Dim result As Result = IntegerType.Result(2)
      accessor.result = result
      accessor.resolved = True
      Return accessor.result
    End Function
  End Class
End Class
