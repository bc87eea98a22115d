' Each exported class is an element resolver for one named entry of an Excel RGB color set, and
' all of them share one shape. Every class reports ExcelXlRgbColorType.Id as its subject type and
' IntegerType.Id as its result type, and its InitializeMetadata adds exactly one nested
' action_noparam, flagged Constant, to the inherited _actions collection. That action's CanHandle
' accepts an accessor only when Has0Params is true. Its Execute then wraps a fixed integer literal
' in IntegerType.Result, stores it on the accessor, marks the accessor resolved and returns the
' same value. No state is shared between resolvers beyond these type ids.
Imports cyrevan.script.common
Imports System.ComponentModel.Composition

''' <summary>
''' The MEF Export attribute publishes this class under the IElementResolver contract, so a
''' composition container finds it by that type; nothing in this file registers it by hand.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class rgbRedResolver
    Inherits AbstractExcelResolver
    ''' <summary>
    ''' Adds a single action, so every request this resolver serves goes through action_noparam; a
    ''' second overload would need another action added here.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        ' action_noparam here binds to the nested class of this resolver, not to the same-named
        ' class nested in the other resolvers, because the unqualified name resolves within the
        ' enclosing class first.
        Dim action As New action_noparam(ResolverActionAttributes.Constant)
        _actions.Add(action)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "rgbRed"
        End Get
    End Property

    ''' <summary>
    ''' This id is also passed as the result type to the action's base constructor; if one changes,
    ''' the other must change with it or the metadata and the action disagree.
    ''' </summary>
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    ''' <summary>
    ''' The subject type ties this resolver to ExcelXlRgbColorType, the same id the action declares
    ''' as its subject in its base constructor call.
    ''' </summary>
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelXlRgbColorType.Id
        End Get
    End Property

    ''' <summary>
    ''' Shared, so other code can read the key without an instance; TypeId returns this same string,
    ''' and the two must stay identical.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.xlrgbcolor.rgbred"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    ''' <summary>
    ''' The "constant" key matches the Constant attribute given to the action in InitializeMetadata.
    ''' </summary>
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "constant"
        End Get
    End Property

    ''' <summary>
    ''' Nested per resolver: all the action_noparam classes shown are separate types that share one
    ''' name.
    ''' </summary>
    Public Class action_noparam
        Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            ' Base constructor arguments, in order: the action name "noparam", the attributes from
            ' InitializeMetadata, the subject type id and the result type id.
            MyBase.New("noparam", attributes, ExcelXlRgbColorType.Id, IntegerType.Id)
        End Sub

        ''' <summary>
        ''' Accepts only a call with zero parameters; one or more parameters makes this return
        ''' False, and the action is then not used.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function

        ''' <summary>
        ''' Execute does not check the parameter count itself, so the zero-parameter rule holds only
        ''' where CanHandle is consulted first.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' The result is a fixed literal and ignores scope, context and resolver, so each call
            ' yields the same value.
            accessor.Result = IntegerType.Result(255)
            ' Result is set before resolved is raised, so the value is already on the accessor
            ' once it is marked resolved.
            accessor.resolved = True
            ' The returned object is the same one just stored on accessor.Result.
            Return accessor.Result
        End Function
    End Class
End Class


''' <summary>
''' Exported under IElementResolver like the other color resolvers; it differs from them only in its
''' Name, its Id and the integer its action returns.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class rgbRosyBrownResolver
    Inherits AbstractExcelResolver
    ''' <summary>
    ''' Registers one Constant action in the inherited _actions collection, the only action this
    ''' resolver offers.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action As New action_noparam(ResolverActionAttributes.Constant)
        _actions.Add(action)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "rgbRosyBrown"
        End Get
    End Property

    ''' <summary>
    ''' The integer result type matches the last argument of the action's base constructor.
    ''' </summary>
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelXlRgbColorType.Id
        End Get
    End Property

    ''' <summary>
    ''' Lower-case dotted key, built as the subject prefix "excel.xlrgbcolor." followed by the color
    ''' name; TypeId returns it unchanged.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.xlrgbcolor.rgbrosybrown"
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
            ' Declares this action as subject ExcelXlRgbColorType to result IntegerType, the same
            ' pair the outer class reports in its properties.
            MyBase.New("noparam", attributes, ExcelXlRgbColorType.Id, IntegerType.Id)
        End Sub

        ''' <summary>
        ''' Only Has0Params decides; resolver, scope and context are not read.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' Stores the wrapped literal 9408444 on the accessor and leaves other accessor state
            ' unchanged except the resolved flag below.
            accessor.Result = IntegerType.Result(9408444)
            accessor.resolved = True
            Return accessor.Result
        End Function
    End Class
End Class


''' <summary>
''' Exported resolver for the rgbRoyalBlue name; no parameters, integer result.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class rgbRoyalBlueResolver
    Inherits AbstractExcelResolver
    ''' <summary>
    ''' Called to fill _actions; the one action added is the nested action_noparam with the Constant
    ''' attribute.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action As New action_noparam(ResolverActionAttributes.Constant)
        _actions.Add(action)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "rgbRoyalBlue"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelXlRgbColorType.Id
        End Get
    End Property

    ''' <summary>
    ''' Key used both by shared callers and by the TypeId override below.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.xlrgbcolor.rgbroyalblue"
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
            MyBase.New("noparam", attributes, ExcelXlRgbColorType.Id, IntegerType.Id)
        End Sub

        ''' <summary>
        ''' Any accessor with parameters is refused, and since no other action is registered, such a
        ''' call finds no handler here.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' 14772545 is returned as is; Execute performs no arithmetic on it.
            accessor.Result = IntegerType.Result(14772545)
            accessor.resolved = True
            Return accessor.Result
        End Function
    End Class
End Class


''' <summary>
''' Exported resolver for rgbSalmon; same structure as the others, with its own key and literal.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class rgbSalmonResolver
    Inherits AbstractExcelResolver
    ''' <summary>
    ''' The Constant attribute passed here reaches the action's base constructor unchanged.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action As New action_noparam(ResolverActionAttributes.Constant)
        _actions.Add(action)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "rgbSalmon"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelXlRgbColorType.Id
        End Get
    End Property

    ''' <summary>
    ''' Must stay unique among the exported resolvers, since each class's TypeId is its own Id
    ''' string.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.xlrgbcolor.rgbsalmon"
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
            MyBase.New("noparam", attributes, ExcelXlRgbColorType.Id, IntegerType.Id)
        End Sub

        ''' <summary>
        ''' Returns True exactly when Has0Params is true, and False otherwise.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' IntegerType.Result wraps 7504122; the wrapped object, not the raw integer, is what
            ' Execute stores and returns.
            accessor.Result = IntegerType.Result(7504122)
            accessor.resolved = True
            Return accessor.Result
        End Function
    End Class
End Class


''' <summary>
''' Exported resolver for rgbSandyBrown, built the same way as the resolvers above.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class rgbSandyBrownResolver
    Inherits AbstractExcelResolver
    ''' <summary>
    ''' Fills _actions with a single Constant action; there are no parameterised overloads.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action As New action_noparam(ResolverActionAttributes.Constant)
        _actions.Add(action)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "rgbSandyBrown"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelXlRgbColorType.Id
        End Get
    End Property

    ''' <summary>
    ''' Shared key that TypeId returns; a change here changes TypeId too.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.xlrgbcolor.rgbsandybrown"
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
            MyBase.New("noparam", attributes, ExcelXlRgbColorType.Id, IntegerType.Id)
        End Sub

        ''' <summary>
        ''' Zero parameters is the only accepted shape for this name.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' Fixed value 6333684, written to Result before resolved is raised.
            accessor.Result = IntegerType.Result(6333684)
            accessor.resolved = True
            Return accessor.Result
        End Function
    End Class
End Class


''' <summary>
''' Exported resolver for rgbSeaGreen; one action, no parameters, integer result.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class rgbSeaGreenResolver
    Inherits AbstractExcelResolver
    Protected Overrides Sub InitializeMetadata()
        Dim action As New action_noparam(ResolverActionAttributes.Constant)
        _actions.Add(action)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "rgbSeaGreen"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelXlRgbColorType.Id
        End Get
    End Property

    ''' <summary>
    ''' Key for this color resolver, read through TypeId as well.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.xlrgbcolor.rgbseagreen"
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
            MyBase.New("noparam", attributes, ExcelXlRgbColorType.Id, IntegerType.Id)
        End Sub

        ''' <summary>
        ''' Accessor parameters decide handling; other inputs are ignored.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' Same literal on every call, since nothing passed to Execute is read.
            accessor.Result = IntegerType.Result(5737262)
            accessor.resolved = True
            Return accessor.Result
        End Function
    End Class
End Class


''' <summary>
''' Exported resolver for rgbSeashell; only its name, key and literal differ from its neighbours.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class rgbSeashellResolver
    Inherits AbstractExcelResolver
    Protected Overrides Sub InitializeMetadata()
        Dim action As New action_noparam(ResolverActionAttributes.Constant)
        _actions.Add(action)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "rgbSeashell"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelXlRgbColorType.Id
        End Get
    End Property

    ''' <summary>
    ''' Lower-case form of the name after the shared "excel.xlrgbcolor." prefix.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.xlrgbcolor.rgbseashell"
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
            MyBase.New("noparam", attributes, ExcelXlRgbColorType.Id, IntegerType.Id)
        End Sub

        ''' <summary>
        ''' Zero-parameter check only, the same as every other action_noparam here.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' Stores 15660543, wrapped by IntegerType.Result, and returns it.
            accessor.Result = IntegerType.Result(15660543)
            accessor.resolved = True
            Return accessor.Result
        End Function
    End Class
End Class


''' <summary>
''' Exported resolver for rgbSienna.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class rgbSiennaResolver
    Inherits AbstractExcelResolver
    Protected Overrides Sub InitializeMetadata()
        Dim action As New action_noparam(ResolverActionAttributes.Constant)
        _actions.Add(action)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "rgbSienna"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelXlRgbColorType.Id
        End Get
    End Property

    ''' <summary>
    ''' Key returned by TypeId; keep it aligned with Name if either is renamed.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.xlrgbcolor.rgbsienna"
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
            MyBase.New("noparam", attributes, ExcelXlRgbColorType.Id, IntegerType.Id)
        End Sub

        ''' <summary>
        ''' Accepts only when the accessor carries no parameters.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' Fixed result 2970272; the accessor is marked resolved right after.
            accessor.Result = IntegerType.Result(2970272)
            accessor.resolved = True
            Return accessor.Result
        End Function
    End Class
End Class


''' <summary>
''' Exported resolver for rgbSilver, the same shape as the other color resolvers.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class rgbSilverResolver
    Inherits AbstractExcelResolver
    Protected Overrides Sub InitializeMetadata()
        Dim action As New action_noparam(ResolverActionAttributes.Constant)
        _actions.Add(action)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "rgbSilver"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelXlRgbColorType.Id
        End Get
    End Property

    ''' <summary>
    ''' Shared key, also returned by TypeId.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.xlrgbcolor.rgbsilver"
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
            MyBase.New("noparam", attributes, ExcelXlRgbColorType.Id, IntegerType.Id)
        End Sub

        ''' <summary>
        ''' No parameters means handled; anything else is declined.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' Wraps the literal 12632256 as an integer result and sets it on the accessor.
            accessor.Result = IntegerType.Result(12632256)
            accessor.resolved = True
            Return accessor.Result
        End Function
    End Class
End Class


''' <summary>
''' Exported resolver for rgbSkyBlue.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class rgbSkyBlueResolver
    Inherits AbstractExcelResolver
    Protected Overrides Sub InitializeMetadata()
        Dim action As New action_noparam(ResolverActionAttributes.Constant)
        _actions.Add(action)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "rgbSkyBlue"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelXlRgbColorType.Id
        End Get
    End Property

    ''' <summary>
    ''' Key for this resolver, used through TypeId.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.xlrgbcolor.rgbskyblue"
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
            MyBase.New("noparam", attributes, ExcelXlRgbColorType.Id, IntegerType.Id)
        End Sub

        ''' <summary>
        ''' Only the zero-parameter form is accepted.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' Returns 15453831 on every call, independent of scope and context.
            accessor.Result = IntegerType.Result(15453831)
            accessor.resolved = True
            Return accessor.Result
        End Function
    End Class
End Class


''' <summary>
''' Exported resolver for rgbSlateBlue.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class rgbSlateBlueResolver
    Inherits AbstractExcelResolver
    Protected Overrides Sub InitializeMetadata()
        Dim action As New action_noparam(ResolverActionAttributes.Constant)
        _actions.Add(action)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "rgbSlateBlue"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelXlRgbColorType.Id
        End Get
    End Property

    ''' <summary>
    ''' Key read by TypeId; it must differ from every other resolver's key.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.xlrgbcolor.rgbslateblue"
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
            MyBase.New("noparam", attributes, ExcelXlRgbColorType.Id, IntegerType.Id)
        End Sub

        ''' <summary>
        ''' Accepts zero parameters only.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' Sets 13458026 as the wrapped integer result and marks the accessor resolved.
            accessor.Result = IntegerType.Result(13458026)
            accessor.resolved = True
            Return accessor.Result
        End Function
    End Class
End Class


''' <summary>
''' Exported resolver for rgbSlateGray; its literal is identical to the one in rgbSlateGreyResolver,
''' so the two names give the same value.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class rgbSlateGrayResolver
    Inherits AbstractExcelResolver
    Protected Overrides Sub InitializeMetadata()
        Dim action As New action_noparam(ResolverActionAttributes.Constant)
        _actions.Add(action)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "rgbSlateGray"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelXlRgbColorType.Id
        End Get
    End Property

    ''' <summary>
    ''' The key differs from the rgbSlateGrey key by one letter, so both resolvers can be exported
    ''' side by side.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.xlrgbcolor.rgbslategray"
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
            MyBase.New("noparam", attributes, ExcelXlRgbColorType.Id, IntegerType.Id)
        End Sub

        ''' <summary>
        ''' Same zero-parameter rule as the other actions.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' 9470064, the same literal rgbSlateGreyResolver returns; changing one without the
            ' other makes the two names disagree.
            accessor.Result = IntegerType.Result(9470064)
            accessor.resolved = True
            Return accessor.Result
        End Function
    End Class
End Class


''' <summary>
''' Exported resolver for rgbSlateGrey, which returns the same value as rgbSlateGray under a
''' separate name and key.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class rgbSlateGreyResolver
    Inherits AbstractExcelResolver
    Protected Overrides Sub InitializeMetadata()
        Dim action As New action_noparam(ResolverActionAttributes.Constant)
        _actions.Add(action)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "rgbSlateGrey"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelXlRgbColorType.Id
        End Get
    End Property

    ''' <summary>
    ''' Separate key from rgbslategray, so each spelling has its own TypeId.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.xlrgbcolor.rgbslategrey"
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
            MyBase.New("noparam", attributes, ExcelXlRgbColorType.Id, IntegerType.Id)
        End Sub

        ''' <summary>
        ''' Handled only when no parameters are given.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' Matches the rgbSlateGray literal, 9470064, so the two spellings resolve alike.
            accessor.Result = IntegerType.Result(9470064)
            accessor.resolved = True
            Return accessor.Result
        End Function
    End Class
End Class


''' <summary>
''' Exported resolver for rgbSnow.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class rgbSnowResolver
    Inherits AbstractExcelResolver
    Protected Overrides Sub InitializeMetadata()
        Dim action As New action_noparam(ResolverActionAttributes.Constant)
        _actions.Add(action)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "rgbSnow"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelXlRgbColorType.Id
        End Get
    End Property

    ''' <summary>
    ''' Key used through TypeId.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.xlrgbcolor.rgbsnow"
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
            MyBase.New("noparam", attributes, ExcelXlRgbColorType.Id, IntegerType.Id)
        End Sub

        ''' <summary>
        ''' Zero-parameter check; the other arguments are unused.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' Fixed literal 16448255, wrapped and stored, then returned.
            accessor.Result = IntegerType.Result(16448255)
            accessor.resolved = True
            Return accessor.Result
        End Function
    End Class
End Class


''' <summary>
''' Exported resolver for rgbSpringGreen.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class rgbSpringGreenResolver
    Inherits AbstractExcelResolver
    Protected Overrides Sub InitializeMetadata()
        Dim action As New action_noparam(ResolverActionAttributes.Constant)
        _actions.Add(action)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "rgbSpringGreen"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelXlRgbColorType.Id
        End Get
    End Property

    ''' <summary>
    ''' Key for this resolver, returned by TypeId.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.xlrgbcolor.rgbspringgreen"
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
            MyBase.New("noparam", attributes, ExcelXlRgbColorType.Id, IntegerType.Id)
        End Sub

        ''' <summary>
        ''' Only a call without parameters is accepted.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' Returns 8388352 wrapped as an IntegerType result.
            accessor.Result = IntegerType.Result(8388352)
            accessor.resolved = True
            Return accessor.Result
        End Function
    End Class
End Class


''' <summary>
''' Exported resolver for rgbSteelBlue.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class rgbSteelBlueResolver
    Inherits AbstractExcelResolver
    Protected Overrides Sub InitializeMetadata()
        Dim action As New action_noparam(ResolverActionAttributes.Constant)
        _actions.Add(action)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "rgbSteelBlue"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelXlRgbColorType.Id
        End Get
    End Property

    ''' <summary>
    ''' Key for this resolver; TypeId reads it.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.xlrgbcolor.rgbsteelblue"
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
            MyBase.New("noparam", attributes, ExcelXlRgbColorType.Id, IntegerType.Id)
        End Sub

        ''' <summary>
        ''' Accepts zero parameters only, like every action_noparam in this file.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' Fixed literal 11829830, stored on the accessor before resolved is raised.
            accessor.Result = IntegerType.Result(11829830)
            accessor.resolved = True
            Return accessor.Result
        End Function
    End Class
End Class


''' <summary>
''' Exported resolver for rgbTan, with one zero-parameter Constant action and an integer result.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class rgbTanResolver
    Inherits AbstractExcelResolver
    Protected Overrides Sub InitializeMetadata()
        Dim action As New action_noparam(ResolverActionAttributes.Constant)
        _actions.Add(action)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "rgbTan"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelXlRgbColorType.Id
        End Get
    End Property

    ''' <summary>
    ''' Key for this resolver, also returned by TypeId.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.xlrgbcolor.rgbtan"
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
            MyBase.New("noparam", attributes, ExcelXlRgbColorType.Id, IntegerType.Id)
        End Sub

        ''' <summary>
        ''' Declines any accessor that carries parameters.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' Wraps 9221330 as the result; the same value comes back on every call.
            accessor.Result = IntegerType.Result(9221330)
            accessor.resolved = True
            Return accessor.Result
        End Function
    End Class
End Class
