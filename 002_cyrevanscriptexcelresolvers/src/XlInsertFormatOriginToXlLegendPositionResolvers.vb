' Provides fixed script names, each as its own resolver class that MEF discovers through the
' Export attribute under the IElementResolver contract. Four classes (XlInsertFormatOrigin,
' XlInsertShiftDirection, XlLayoutFormType, XlLayoutRowType) take an ExcelType subject and resolve
' to a Result that carries only a group type id. The other classes take a group type such as
' ExcelXlInsertFormatOriginType or ExcelXlLegendPositionType as their subject and resolve to a
' fixed IntegerType value. For example, XlInsertFormatOrigin on an ExcelType subject yields a
' result typed ExcelXlInsertFormatOriginType, and xlFormatFromLeftOrAbove, whose subject is that
' type, resolves to 0. Every class registers one nested action_noparam in InitializeMetadata. Its
' CanHandle accepts only calls with no parameters, and its Execute writes the result into the
' accessor and marks it resolved.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

''' <summary>
''' The Export attribute publishes this class under the IElementResolver contract, so a container
''' importing that contract picks it up by composition rather than by explicit construction. Without
''' the attribute, the name would not be found through that contract.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class xlFormatFromLeftOrAboveResolver
  Inherits AbstractExcelResolver

  ''' <summary>
  ''' This public parameterless constructor is the one MEF uses to create the exported part, because
  ''' no importing constructor is marked. It is empty, so all setup happens in InitializeMetadata.
  ''' </summary>
  Public Sub New()
  End Sub

  ''' <summary>
  ''' Adds the one action this class defines to the inherited _actions list. Leaf constants pass
  ''' ResolverActionAttributes.Constant here, while the four group resolvers in this document pass
  ''' None.
  ''' </summary>
  Protected Overrides Sub InitializeMetadata()
    Dim action_noparam = New action_noparam(ResolverActionAttributes.Constant)
    _actions.Add(action_noparam)
  End Sub

  ''' <summary>
  ''' This is the mixed-case script spelling. Id below is the same text lowercased under its group
  ''' path, so xlFormatFromLeftOrAbove becomes excel.xlinsertformatorigin.xlformatfromleftorabove.
  ''' </summary>
  Public Overrides ReadOnly Property Name As String
    Get
      Return "xlFormatFromLeftOrAbove"
    End Get
  End Property

  ''' <summary>
  ''' Declares an integer result. This must agree with IntegerType.Result in Execute and with the
  ''' result type id passed to the action's base constructor.
  ''' </summary>
  Public Overrides ReadOnly Property ResultTypeIds As String
    Get
      Return IntegerType.Id
    End Get
  End Property

  ''' <summary>
  ''' The name applies to values of the ExcelXlInsertFormatOriginType group, which is the result
  ''' type that XlInsertFormatOriginResolver declares.
  ''' </summary>
  Public Overrides ReadOnly Property SubjectTypeIds As String
    Get
      Return ExcelXlInsertFormatOriginType.Id
    End Get
  End Property

  ''' <summary>
  ''' Shared, so the id can be read from the class without an instance. Shadows hides any same-named
  ''' base member, so a caller using an AbstractExcelResolver reference would not reach this one.
  ''' That is why TypeId returns it explicitly.
  ''' </summary>
  Public Shared Shadows ReadOnly Property Id As String
    Get
      Return "excel.xlinsertformatorigin.xlformatfromleftorabove"
    End Get
  End Property

  ''' <summary>
  ''' Routes the instance-level type id to the shared Id, so static and instance lookups give the
  ''' same string.
  ''' </summary>
  Public Overrides ReadOnly Property TypeId As String
    Get
      Return Id
    End Get
  End Property

  ''' <summary>
  ''' Every leaf constant in this document uses the key constant, whereas each group resolver uses
  ''' its own lowercased name.
  ''' </summary>
  Public Overrides ReadOnly Property ImageKeys As String
    Get
      Return "constant"
    End Get
  End Property

  ''' <summary>
  ''' This is the only action this class adds. Its base constructor receives the action name
  ''' noparam, the attributes and two type ids, which mirror the SubjectTypeIds and ResultTypeIds of
  ''' the enclosing resolver and must be kept in step with them.
  ''' </summary>
  Class action_noparam
    Inherits ElementResolverAction

    Public Sub New(attributes As ResolverActionAttributes)
      MyBase.New("noparam", attributes, ExcelXlInsertFormatOriginType.Id, IntegerType.Id)
    End Sub

    ''' <summary>
    ''' Matches only when the accessor reports zero parameters, so a call such as
    ''' xlFormatFromLeftOrAbove(1) is not handled by this action.
    ''' </summary>
    Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
      If accessor.Has0Params Then
        Return True
      End If

      Return False
    End Function

    ''' <summary>
    ''' Ignores resolver, scope and context, and does not recheck the parameter count. It wraps a
    ''' fixed value with IntegerType.Result, stores it on the accessor, sets the resolved flag and
    ''' returns the stored object.
    ''' </summary>
    Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
      ' The value is typed as Object, so the Integer 0 is boxed before it reaches
      ' IntegerType.Result.
      Dim result_object As Object = 0
      Dim current_result As Result = IntegerType.Result(result_object)

      ' Both the result and the resolved flag are written before returning, so anything that reads
      ' the accessor afterwards sees the same object this method returns.
      accessor.result = current_result
      accessor.resolved = True
      Return accessor.result
    End Function
  End Class
End Class

''' <summary>
''' This is the second leaf of the ExcelXlInsertFormatOriginType group. Apart from its name and id,
''' it differs from xlFormatFromLeftOrAbove only in the integer it yields.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class xlFormatFromRightOrBelowResolver
  Inherits AbstractExcelResolver

  Public Sub New()
  End Sub

  ''' <summary>
  ''' The Constant attribute marks this leaf the same way as its sibling in the group.
  ''' </summary>
  Protected Overrides Sub InitializeMetadata()
    Dim action_noparam = New action_noparam(ResolverActionAttributes.Constant)
    _actions.Add(action_noparam)
  End Sub

  Public Overrides ReadOnly Property Name As String
    Get
      Return "xlFormatFromRightOrBelow"
    End Get
  End Property

  Public Overrides ReadOnly Property ResultTypeIds As String
    Get
      Return IntegerType.Id
    End Get
  End Property

  Public Overrides ReadOnly Property SubjectTypeIds As String
    Get
      Return ExcelXlInsertFormatOriginType.Id
    End Get
  End Property

  Public Shared Shadows ReadOnly Property Id As String
    Get
      ' Same dotted scheme as its sibling: the prefix excel.xlinsertformatorigin followed by the
      ' lowercased Name.
      Return "excel.xlinsertformatorigin.xlformatfromrightorbelow"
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

  Class action_noparam
    Inherits ElementResolverAction

    Public Sub New(attributes As ResolverActionAttributes)
      MyBase.New("noparam", attributes, ExcelXlInsertFormatOriginType.Id, IntegerType.Id)
    End Sub

    ''' <summary>
    ''' Like every action here, this one rejects any parameterised use of the name.
    ''' </summary>
    Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
      If accessor.Has0Params Then
        Return True
      End If

      Return False
    End Function

    Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
      ' This is 1, against 0 for xlFormatFromLeftOrAbove. The two names of this group differ only
      ' in this value.
      Dim result_object As Object = 1
      Dim current_result As Result = IntegerType.Result(result_object)

      accessor.result = current_result
      accessor.resolved = True
      Return accessor.result
    End Function
  End Class
End Class

''' <summary>
''' This group resolver applies to an ExcelType subject. It yields a typed marker instead of a
''' number, and that marker's type is the subject declared by xlFormatFromLeftOrAbove and
''' xlFormatFromRightOrBelow.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class XlInsertFormatOriginResolver
  Inherits AbstractExcelResolver

  Public Sub New()
  End Sub

  Protected Overrides Sub InitializeMetadata()
    ' Uses None rather than Constant because this action produces a typed marker, not a fixed
    ' integer.
    Dim action_noparam = New action_noparam(ResolverActionAttributes.None)
    _actions.Add(action_noparam)
  End Sub

  Public Overrides ReadOnly Property Name As String
    Get
      Return "XlInsertFormatOrigin"
    End Get
  End Property

  ''' <summary>
  ''' The result type here is the group type itself. It equals the SubjectTypeIds of both leaf
  ''' constants in this group, and that shared id is what connects the two steps.
  ''' </summary>
  Public Overrides ReadOnly Property ResultTypeIds As String
    Get
      Return ExcelXlInsertFormatOriginType.Id
    End Get
  End Property

  Public Overrides ReadOnly Property SubjectTypeIds As String
    Get
      ' Taking the general ExcelType as subject places the group name directly on that type, one
      ' level above its leaf constants.
      Return ExcelType.Id
    End Get
  End Property

  Public Shared Shadows ReadOnly Property Id As String
    Get
      Return "excel.xlinsertformatorigin"
    End Get
  End Property

  Public Overrides ReadOnly Property TypeId As String
    Get
      Return Id
    End Get
  End Property

  Public Overrides ReadOnly Property ImageKeys As String
    Get
      ' Unlike the leaves, which use constant, the image key is the lowercased group name.
      Return "xlinsertformatorigin"
    End Get
  End Property

  Class action_noparam
    Inherits ElementResolverAction

    Public Sub New(attributes As ResolverActionAttributes)
      MyBase.New("noparam", attributes, ExcelType.Id, ExcelXlInsertFormatOriginType.Id)
    End Sub

    Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
      If accessor.Has0Params Then
        Return True
      End If

      Return False
    End Function

    ''' <summary>
    ''' Builds a bare Result and sets only TypeId, leaving any value it may hold unset. The marker
    ''' carries no data, only the group type needed by the leaf names.
    ''' </summary>
    Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
      Dim current_result As Result = New Result()
      ' Must stay equal to the id in ResultTypeIds and in the action's base constructor, or the
      ' produced result would not carry the type this resolver declares.
      current_result.TypeId = ExcelXlInsertFormatOriginType.Id
      accessor.result = current_result
      accessor.resolved = True
      Return accessor.result
    End Function
  End Class
End Class

''' <summary>
''' Group resolver for xlShiftDown and xlShiftToRight. On an ExcelType subject it yields a Result
''' typed ExcelXlInsertShiftDirectionType.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class XlInsertShiftDirectionResolver
  Inherits AbstractExcelResolver

  Public Sub New()
  End Sub

  Protected Overrides Sub InitializeMetadata()
    Dim action_noparam = New action_noparam(ResolverActionAttributes.None)
    _actions.Add(action_noparam)
  End Sub

  Public Overrides ReadOnly Property Name As String
    Get
      Return "XlInsertShiftDirection"
    End Get
  End Property

  ''' <summary>
  ''' This id is the subject type of xlShiftDown and xlShiftToRight, so the two names resolve on the
  ''' value produced here.
  ''' </summary>
  Public Overrides ReadOnly Property ResultTypeIds As String
    Get
      Return ExcelXlInsertShiftDirectionType.Id
    End Get
  End Property

  Public Overrides ReadOnly Property SubjectTypeIds As String
    Get
      Return ExcelType.Id
    End Get
  End Property

  Public Shared Shadows ReadOnly Property Id As String
    Get
      Return "excel.xlinsertshiftdirection"
    End Get
  End Property

  Public Overrides ReadOnly Property TypeId As String
    Get
      Return Id
    End Get
  End Property

  Public Overrides ReadOnly Property ImageKeys As String
    Get
      Return "xlinsertshiftdirection"
    End Get
  End Property

  Class action_noparam
    Inherits ElementResolverAction

    Public Sub New(attributes As ResolverActionAttributes)
      MyBase.New("noparam", attributes, ExcelType.Id, ExcelXlInsertShiftDirectionType.Id)
    End Sub

    Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
      If accessor.Has0Params Then
        Return True
      End If

      Return False
    End Function

    ''' <summary>
    ''' Same pattern as the other group resolvers: a new Result with only its TypeId set, stored on
    ''' the accessor and flagged resolved.
    ''' </summary>
    Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
      Dim current_result As Result = New Result()
      ' Must match ResultTypeIds and the base constructor argument of this action.
      current_result.TypeId = ExcelXlInsertShiftDirectionType.Id
      accessor.result = current_result
      accessor.resolved = True
      Return accessor.result
    End Function
  End Class
End Class

''' <summary>
''' Leaf of the ExcelXlInsertShiftDirectionType group that resolves to a negative integer.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class xlShiftDownResolver
  Inherits AbstractExcelResolver

  Public Sub New()
  End Sub

  Protected Overrides Sub InitializeMetadata()
    Dim action_noparam = New action_noparam(ResolverActionAttributes.Constant)
    _actions.Add(action_noparam)
  End Sub

  Public Overrides ReadOnly Property Name As String
    Get
      Return "xlShiftDown"
    End Get
  End Property

  Public Overrides ReadOnly Property ResultTypeIds As String
    Get
      Return IntegerType.Id
    End Get
  End Property

  Public Overrides ReadOnly Property SubjectTypeIds As String
    Get
      ' The subject is the shift-direction group type produced by XlInsertShiftDirectionResolver.
      Return ExcelXlInsertShiftDirectionType.Id
    End Get
  End Property

  Public Shared Shadows ReadOnly Property Id As String
    Get
      Return "excel.xlinsertshiftdirection.xlshiftdown"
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

  Class action_noparam
    Inherits ElementResolverAction

    Public Sub New(attributes As ResolverActionAttributes)
      MyBase.New("noparam", attributes, ExcelXlInsertShiftDirectionType.Id, IntegerType.Id)
    End Sub

    Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
      If accessor.Has0Params Then
        Return True
      End If

      Return False
    End Function

    ''' <summary>
    ''' Same flow as the other leaves. Only the literal below changes.
    ''' </summary>
    Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
      ' The negative value -4121 is passed through unchanged and boxed, the same way as the small
      ' positive values in other leaves.
      Dim result_object As Object = -4121
      Dim current_result As Result = IntegerType.Result(result_object)

      accessor.result = current_result
      accessor.resolved = True
      Return accessor.result
    End Function
  End Class
End Class

''' <summary>
''' Second leaf of the ExcelXlInsertShiftDirectionType group, resolving to -4161.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class xlShiftToRightResolver
  Inherits AbstractExcelResolver

  Public Sub New()
  End Sub

  Protected Overrides Sub InitializeMetadata()
    Dim action_noparam = New action_noparam(ResolverActionAttributes.Constant)
    _actions.Add(action_noparam)
  End Sub

  Public Overrides ReadOnly Property Name As String
    Get
      Return "xlShiftToRight"
    End Get
  End Property

  Public Overrides ReadOnly Property ResultTypeIds As String
    Get
      Return IntegerType.Id
    End Get
  End Property

  Public Overrides ReadOnly Property SubjectTypeIds As String
    Get
      Return ExcelXlInsertShiftDirectionType.Id
    End Get
  End Property

  Public Shared Shadows ReadOnly Property Id As String
    Get
      ' The dotted id uses the group path excel.xlinsertshiftdirection followed by the lowercased
      ' Name xlShiftToRight.
      Return "excel.xlinsertshiftdirection.xlshifttoright"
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

  Class action_noparam
    Inherits ElementResolverAction

    Public Sub New(attributes As ResolverActionAttributes)
      MyBase.New("noparam", attributes, ExcelXlInsertShiftDirectionType.Id, IntegerType.Id)
    End Sub

    Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
      If accessor.Has0Params Then
        Return True
      End If

      Return False
    End Function

    Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
      ' Negative literal, stored as given with no range check or conversion besides boxing.
      Dim result_object As Object = -4161
      Dim current_result As Result = IntegerType.Result(result_object)

      accessor.result = current_result
      accessor.resolved = True
      Return accessor.result
    End Function
  End Class
End Class

''' <summary>
''' Group resolver for xlOutline and xlTabular. On an ExcelType subject it yields a Result typed
''' ExcelXlLayoutFormTypeType.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class XlLayoutFormTypeResolver
  Inherits AbstractExcelResolver

  Public Sub New()
  End Sub

  Protected Overrides Sub InitializeMetadata()
    Dim action_noparam = New action_noparam(ResolverActionAttributes.None)
    _actions.Add(action_noparam)
  End Sub

  Public Overrides ReadOnly Property Name As String
    Get
      Return "XlLayoutFormType"
    End Get
  End Property

  ''' <summary>
  ''' This group type id is the subject that xlOutline and xlTabular declare.
  ''' </summary>
  Public Overrides ReadOnly Property ResultTypeIds As String
    Get
      Return ExcelXlLayoutFormTypeType.Id
    End Get
  End Property

  Public Overrides ReadOnly Property SubjectTypeIds As String
    Get
      Return ExcelType.Id
    End Get
  End Property

  Public Shared Shadows ReadOnly Property Id As String
    Get
      Return "excel.xllayoutformtype"
    End Get
  End Property

  Public Overrides ReadOnly Property TypeId As String
    Get
      Return Id
    End Get
  End Property

  Public Overrides ReadOnly Property ImageKeys As String
    Get
      Return "xllayoutformtype"
    End Get
  End Property

  Class action_noparam
    Inherits ElementResolverAction

    Public Sub New(attributes As ResolverActionAttributes)
      MyBase.New("noparam", attributes, ExcelType.Id, ExcelXlLayoutFormTypeType.Id)
    End Sub

    Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
      If accessor.Has0Params Then
        Return True
      End If

      Return False
    End Function

    ''' <summary>
    ''' Produces the marker result for this group, with no value and only the group's TypeId set.
    ''' </summary>
    Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
      Dim current_result As Result = New Result()
      current_result.TypeId = ExcelXlLayoutFormTypeType.Id
      accessor.result = current_result
      accessor.resolved = True
      Return accessor.result
    End Function
  End Class
End Class

''' <summary>
''' Leaf of the ExcelXlLayoutFormTypeType group that resolves to 1.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class xlOutlineResolver
  Inherits AbstractExcelResolver

  Public Sub New()
  End Sub

  Protected Overrides Sub InitializeMetadata()
    Dim action_noparam = New action_noparam(ResolverActionAttributes.Constant)
    _actions.Add(action_noparam)
  End Sub

  Public Overrides ReadOnly Property Name As String
    Get
      Return "xlOutline"
    End Get
  End Property

  Public Overrides ReadOnly Property ResultTypeIds As String
    Get
      Return IntegerType.Id
    End Get
  End Property

  Public Overrides ReadOnly Property SubjectTypeIds As String
    Get
      ' The subject is the layout-form group type produced by XlLayoutFormTypeResolver.
      Return ExcelXlLayoutFormTypeType.Id
    End Get
  End Property

  Public Shared Shadows ReadOnly Property Id As String
    Get
      Return "excel.xllayoutformtype.xloutline"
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

  Class action_noparam
    Inherits ElementResolverAction

    Public Sub New(attributes As ResolverActionAttributes)
      MyBase.New("noparam", attributes, ExcelXlLayoutFormTypeType.Id, IntegerType.Id)
    End Sub

    Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
      If accessor.Has0Params Then
        Return True
      End If

      Return False
    End Function

    Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
      ' This is 1, while xlTabular in the same group yields 0.
      Dim result_object As Object = 1
      Dim current_result As Result = IntegerType.Result(result_object)

      accessor.result = current_result
      accessor.resolved = True
      Return accessor.result
    End Function
  End Class
End Class

''' <summary>
''' Leaf of the ExcelXlLayoutFormTypeType group that resolves to 0.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class xlTabularResolver
  Inherits AbstractExcelResolver

  Public Sub New()
  End Sub

  Protected Overrides Sub InitializeMetadata()
    Dim action_noparam = New action_noparam(ResolverActionAttributes.Constant)
    _actions.Add(action_noparam)
  End Sub

  Public Overrides ReadOnly Property Name As String
    Get
      Return "xlTabular"
    End Get
  End Property

  Public Overrides ReadOnly Property ResultTypeIds As String
    Get
      Return IntegerType.Id
    End Get
  End Property

  Public Overrides ReadOnly Property SubjectTypeIds As String
    Get
      Return ExcelXlLayoutFormTypeType.Id
    End Get
  End Property

  Public Shared Shadows ReadOnly Property Id As String
    Get
      ' The id follows the group path excel.xllayoutformtype with the lowercased Name appended.
      Return "excel.xllayoutformtype.xltabular"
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

  Class action_noparam
    Inherits ElementResolverAction

    Public Sub New(attributes As ResolverActionAttributes)
      MyBase.New("noparam", attributes, ExcelXlLayoutFormTypeType.Id, IntegerType.Id)
    End Sub

    Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
      If accessor.Has0Params Then
        Return True
      End If

      Return False
    End Function

    Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
      ' Yields 0, the other value of this group besides xlOutline's 1.
      Dim result_object As Object = 0
      Dim current_result As Result = IntegerType.Result(result_object)

      accessor.result = current_result
      accessor.resolved = True
      Return accessor.result
    End Function
  End Class
End Class

''' <summary>
''' Leaf of the ExcelXlLayoutRowTypeType group, declared before its group resolver
''' XlLayoutRowTypeResolver. Each class is exported separately, so its position in the file does not
''' affect discovery.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class xlCompactRowResolver
  Inherits AbstractExcelResolver

  Public Sub New()
  End Sub

  Protected Overrides Sub InitializeMetadata()
    Dim action_noparam = New action_noparam(ResolverActionAttributes.Constant)
    _actions.Add(action_noparam)
  End Sub

  Public Overrides ReadOnly Property Name As String
    Get
      Return "xlCompactRow"
    End Get
  End Property

  Public Overrides ReadOnly Property ResultTypeIds As String
    Get
      Return IntegerType.Id
    End Get
  End Property

  Public Overrides ReadOnly Property SubjectTypeIds As String
    Get
      ' The subject is the layout-row group type, the result type of XlLayoutRowTypeResolver
      ' further down.
      Return ExcelXlLayoutRowTypeType.Id
    End Get
  End Property

  Public Shared Shadows ReadOnly Property Id As String
    Get
      Return "excel.xllayoutrowtype.xlcompactrow"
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

  Class action_noparam
    Inherits ElementResolverAction

    Public Sub New(attributes As ResolverActionAttributes)
      MyBase.New("noparam", attributes, ExcelXlLayoutRowTypeType.Id, IntegerType.Id)
    End Sub

    Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
      If accessor.Has0Params Then
        Return True
      End If

      Return False
    End Function

    Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
      ' Yields 0. The other row leaves yield 2 for xlOutlineRow and 1 for xlTabularRow.
      Dim result_object As Object = 0
      Dim current_result As Result = IntegerType.Result(result_object)

      accessor.result = current_result
      accessor.resolved = True
      Return accessor.result
    End Function
  End Class
End Class

''' <summary>
''' Group resolver for xlCompactRow, xlOutlineRow and xlTabularRow. Resolving XlLayoutRowType on an
''' ExcelType subject gives a Result typed ExcelXlLayoutRowTypeType, and xlOutlineRow on that result
''' then gives 2.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class XlLayoutRowTypeResolver
  Inherits AbstractExcelResolver

  Public Sub New()
  End Sub

  Protected Overrides Sub InitializeMetadata()
    Dim action_noparam = New action_noparam(ResolverActionAttributes.None)
    _actions.Add(action_noparam)
  End Sub

  Public Overrides ReadOnly Property Name As String
    Get
      Return "XlLayoutRowType"
    End Get
  End Property

  ''' <summary>
  ''' This id is the shared subject of all three row leaves in this document.
  ''' </summary>
  Public Overrides ReadOnly Property ResultTypeIds As String
    Get
      Return ExcelXlLayoutRowTypeType.Id
    End Get
  End Property

  Public Overrides ReadOnly Property SubjectTypeIds As String
    Get
      Return ExcelType.Id
    End Get
  End Property

  Public Shared Shadows ReadOnly Property Id As String
    Get
      Return "excel.xllayoutrowtype"
    End Get
  End Property

  Public Overrides ReadOnly Property TypeId As String
    Get
      Return Id
    End Get
  End Property

  Public Overrides ReadOnly Property ImageKeys As String
    Get
      Return "xllayoutrowtype"
    End Get
  End Property

  Class action_noparam
    Inherits ElementResolverAction

    Public Sub New(attributes As ResolverActionAttributes)
      MyBase.New("noparam", attributes, ExcelType.Id, ExcelXlLayoutRowTypeType.Id)
    End Sub

    Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
      If accessor.Has0Params Then
        Return True
      End If

      Return False
    End Function

    ''' <summary>
    ''' Returns only a typed marker. No integer value is attached at this step.
    ''' </summary>
    Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
      Dim current_result As Result = New Result()
      ' Must agree with ResultTypeIds and the base constructor argument, or the row leaves would
      ' not match the produced result's type.
      current_result.TypeId = ExcelXlLayoutRowTypeType.Id
      accessor.result = current_result
      accessor.resolved = True
      Return accessor.result
    End Function
  End Class
End Class

''' <summary>
''' Leaf of the ExcelXlLayoutRowTypeType group that resolves to 2.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class xlOutlineRowResolver
  Inherits AbstractExcelResolver

  Public Sub New()
  End Sub

  Protected Overrides Sub InitializeMetadata()
    Dim action_noparam = New action_noparam(ResolverActionAttributes.Constant)
    _actions.Add(action_noparam)
  End Sub

  Public Overrides ReadOnly Property Name As String
    Get
      Return "xlOutlineRow"
    End Get
  End Property

  Public Overrides ReadOnly Property ResultTypeIds As String
    Get
      Return IntegerType.Id
    End Get
  End Property

  Public Overrides ReadOnly Property SubjectTypeIds As String
    Get
      Return ExcelXlLayoutRowTypeType.Id
    End Get
  End Property

  Public Shared Shadows ReadOnly Property Id As String
    Get
      ' The dotted id is excel.xllayoutrowtype followed by the lowercased Name.
      Return "excel.xllayoutrowtype.xloutlinerow"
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

  Class action_noparam
    Inherits ElementResolverAction

    Public Sub New(attributes As ResolverActionAttributes)
      MyBase.New("noparam", attributes, ExcelXlLayoutRowTypeType.Id, IntegerType.Id)
    End Sub

    Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
      If accessor.Has0Params Then
        Return True
      End If

      Return False
    End Function

    Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
      ' This is 2, the highest of the three row values (0, 1, 2) in this group.
      Dim result_object As Object = 2
      Dim current_result As Result = IntegerType.Result(result_object)

      accessor.result = current_result
      accessor.resolved = True
      Return accessor.result
    End Function
  End Class
End Class

''' <summary>
''' Leaf of the ExcelXlLayoutRowTypeType group that resolves to 1.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class xlTabularRowResolver
  Inherits AbstractExcelResolver

  Public Sub New()
  End Sub

  Protected Overrides Sub InitializeMetadata()
    Dim action_noparam = New action_noparam(ResolverActionAttributes.Constant)
    _actions.Add(action_noparam)
  End Sub

  Public Overrides ReadOnly Property Name As String
    Get
      Return "xlTabularRow"
    End Get
  End Property

  Public Overrides ReadOnly Property ResultTypeIds As String
    Get
      Return IntegerType.Id
    End Get
  End Property

  Public Overrides ReadOnly Property SubjectTypeIds As String
    Get
      Return ExcelXlLayoutRowTypeType.Id
    End Get
  End Property

  Public Shared Shadows ReadOnly Property Id As String
    Get
      ' Same id scheme as the other row leaves: the group path followed by the lowercased Name.
      Return "excel.xllayoutrowtype.xltabularrow"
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

  Class action_noparam
    Inherits ElementResolverAction

    Public Sub New(attributes As ResolverActionAttributes)
      MyBase.New("noparam", attributes, ExcelXlLayoutRowTypeType.Id, IntegerType.Id)
    End Sub

    Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
      If accessor.Has0Params Then
        Return True
      End If

      Return False
    End Function

    Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
      ' Yields 1, between xlCompactRow's 0 and xlOutlineRow's 2.
      Dim result_object As Object = 1
      Dim current_result As Result = IntegerType.Result(result_object)

      accessor.result = current_result
      accessor.resolved = True
      Return accessor.result
    End Function
  End Class
End Class

''' <summary>
''' Leaf whose subject is ExcelXlLegendPositionType and which resolves to -4107.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class xlLegendPositionBottomResolver
  Inherits AbstractExcelResolver

  Public Sub New()
  End Sub

  Protected Overrides Sub InitializeMetadata()
    Dim action_noparam = New action_noparam(ResolverActionAttributes.Constant)
    _actions.Add(action_noparam)
  End Sub

  Public Overrides ReadOnly Property Name As String
    Get
      Return "xlLegendPositionBottom"
    End Get
  End Property

  Public Overrides ReadOnly Property ResultTypeIds As String
    Get
      Return IntegerType.Id
    End Get
  End Property

  Public Overrides ReadOnly Property SubjectTypeIds As String
    Get
      ' All three legend-position leaves in this document declare this subject type.
      Return ExcelXlLegendPositionType.Id
    End Get
  End Property

  Public Shared Shadows ReadOnly Property Id As String
    Get
      ' The id uses the group path excel.xllegendposition followed by the lowercased Name
      ' xlLegendPositionBottom.
      Return "excel.xllegendposition.xllegendpositionbottom"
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

  Class action_noparam
    Inherits ElementResolverAction

    Public Sub New(attributes As ResolverActionAttributes)
      MyBase.New("noparam", attributes, ExcelXlLegendPositionType.Id, IntegerType.Id)
    End Sub

    Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
      If accessor.Has0Params Then
        Return True
      End If

      Return False
    End Function

    Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
      ' Negative literal, boxed and wrapped unchanged like the others.
      Dim result_object As Object = -4107
      Dim current_result As Result = IntegerType.Result(result_object)

      accessor.result = current_result
      accessor.resolved = True
      Return accessor.result
    End Function
  End Class
End Class

''' <summary>
''' Leaf of the ExcelXlLegendPositionType subject that resolves to the small positive value 2.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class xlLegendPositionCornerResolver
  Inherits AbstractExcelResolver

  Public Sub New()
  End Sub

  Protected Overrides Sub InitializeMetadata()
    Dim action_noparam = New action_noparam(ResolverActionAttributes.Constant)
    _actions.Add(action_noparam)
  End Sub

  Public Overrides ReadOnly Property Name As String
    Get
      Return "xlLegendPositionCorner"
    End Get
  End Property

  Public Overrides ReadOnly Property ResultTypeIds As String
    Get
      Return IntegerType.Id
    End Get
  End Property

  Public Overrides ReadOnly Property SubjectTypeIds As String
    Get
      Return ExcelXlLegendPositionType.Id
    End Get
  End Property

  Public Shared Shadows ReadOnly Property Id As String
    Get
      ' The dotted id is excel.xllegendposition followed by the lowercased Name.
      Return "excel.xllegendposition.xllegendpositioncorner"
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

  Class action_noparam
    Inherits ElementResolverAction

    Public Sub New(attributes As ResolverActionAttributes)
      MyBase.New("noparam", attributes, ExcelXlLegendPositionType.Id, IntegerType.Id)
    End Sub

    Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
      If accessor.Has0Params Then
        Return True
      End If

      Return False
    End Function

    Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
      ' This is 2, whereas the other two legend leaves here yield negative values.
      Dim result_object As Object = 2
      Dim current_result As Result = IntegerType.Result(result_object)

      accessor.result = current_result
      accessor.resolved = True
      Return accessor.result
    End Function
  End Class
End Class

''' <summary>
''' Leaf of the ExcelXlLegendPositionType subject that resolves to -4161.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class xlLegendPositionCustomResolver
  Inherits AbstractExcelResolver

  Public Sub New()
  End Sub

  Protected Overrides Sub InitializeMetadata()
    Dim action_noparam = New action_noparam(ResolverActionAttributes.Constant)
    _actions.Add(action_noparam)
  End Sub

  Public Overrides ReadOnly Property Name As String
    Get
      Return "xlLegendPositionCustom"
    End Get
  End Property

  Public Overrides ReadOnly Property ResultTypeIds As String
    Get
      Return IntegerType.Id
    End Get
  End Property

  Public Overrides ReadOnly Property SubjectTypeIds As String
    Get
      Return ExcelXlLegendPositionType.Id
    End Get
  End Property

  Public Shared Shadows ReadOnly Property Id As String
    Get
      ' The id follows the same group path as the other legend leaves.
      Return "excel.xllegendposition.xllegendpositioncustom"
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

  Class action_noparam
    Inherits ElementResolverAction

    Public Sub New(attributes As ResolverActionAttributes)
      MyBase.New("noparam", attributes, ExcelXlLegendPositionType.Id, IntegerType.Id)
    End Sub

    Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
      If accessor.Has0Params Then
        Return True
      End If

      Return False
    End Function

    ''' <summary>
    ''' Like every leaf action here, it depends only on the fixed literal below and never reads
    ''' scope or context.
    ''' </summary>
    Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
      ' Negative literal -4161, passed to IntegerType.Result after boxing, with no further
      ' conversion.
      Dim result_object As Object = -4161
      Dim current_result As Result = IntegerType.Result(result_object)

      accessor.result = current_result
      accessor.resolved = True
      Return accessor.result
    End Function
  End Class
End Class
