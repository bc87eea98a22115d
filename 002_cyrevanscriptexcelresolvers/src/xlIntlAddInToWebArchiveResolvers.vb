' Maps sixteen Excel file-format constant names, from xlIntlAddIn through xlWebArchive, to fixed
' integers for the script engine, with one resolver class per name. Each class is exported through
' MEF as an IElementResolver. In InitializeMetadata it registers one nested action_noparam, and it
' reports its Name, the ExcelXlFileFormatType subject id, the IntegerType result id, a dotted
' lower-case Id and the "constant" image key. When a reference is resolved, the action's CanHandle
' accepts only an accessor with no parameters. Execute then wraps the class's integer with
' IntegerType.Result, stores it on the accessor, marks it resolved and returns it. The classes
' share no state, and each nests its own action_noparam type.
Imports System.ComponentModel.Composition

Imports cyrevan.script.common
Imports cyrevan.script.excel.types

''' <summary>
''' the xlFileFormat enumeration
''' http://msdn.microsoft.com/en-us/library/office/ff839168.aspx
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class xlIntlAddInResolver
    Inherits AbstractExcelResolver


    ''' <summary>
    ''' Overrides the base hook that fills the inherited _actions list. This resolver adds exactly
    ''' one action, flagged ResolverActionAttributes.Constant, so a bare reference without arguments
    ''' is the only form any of its actions accepts.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        ' no parameters are used by default
        Dim action_noparam = New action_noparam(ResolverActionAttributes.Constant)
        _actions.Add(action_noparam)

    End Sub

    ''' <summary>
    ''' Mixed-case name. Id below repeats it in lower case after the "excel.xlfileformat." prefix,
    ''' so renaming one without the other makes the two disagree.
    ''' </summary>
    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlIntlAddIn"
        End Get
    End Property

    ''' <summary>
    ''' Despite the plural property name, this returns a single id, the same IntegerType.Id that the
    ''' nested action passes to its base constructor as its result type.
    ''' </summary>
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    ''' <summary>
    ''' The subject id ties this resolver to ExcelXlFileFormatType. It must match the subject id
    ''' given to action_noparam below, or the resolver and its only action describe different types.
    ''' </summary>
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelXlFileFormatType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.xlfileformat.xlintladdin"
        End Get
    End Property

    ''' <summary>
    ''' Returns the shared Id, so code holding an instance and code holding only the class see the
    ''' same key.
    ''' </summary>
    Public Overrides ReadOnly Property TypeId() As String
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

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelXlFileFormatType.Id, IntegerType.Id)
        End Sub

        ''' <summary>
        ''' Returns True only when the accessor carries zero parameters. A call written with any
        ''' argument is refused by this action, and the resolver has no other action to take it.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' Execute ignores resolver, scope and context. For xlIntlAddIn it wraps 26 with
            ' IntegerType.Result, writes it to accessor.result and marks the accessor resolved.
            ' The returned object is the one just stored.
            Dim res = IntegerType.Result(26)
            accessor.result = res
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

End Class

''' <summary>
''' The MEF Export attribute lets a composition container discover this class as one more
''' IElementResolver, the same way as every other class here.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class xlIntlMacroResolver
    Inherits AbstractExcelResolver


    ''' <summary>
    ''' Only action_noparam is added to _actions, so a reference that carries arguments finds no
    ''' matching action in this resolver.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        ' no parameters are used by default
        Dim action_noparam = New action_noparam(ResolverActionAttributes.Constant)
        _actions.Add(action_noparam)

    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlIntlMacro"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelXlFileFormatType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' Built as "excel.xlfileformat." plus the lower-cased Name "xlIntlMacro". Every class
            ' in this file follows that pattern.
            Return "excel.xlfileformat.xlintlmacro"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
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

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The base constructor receives the action key "noparam", the attributes chosen in
            ' InitializeMetadata, then the subject and result type ids, in that order.
            MyBase.New("noparam", attributes, ExcelXlFileFormatType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' Worked case: a parameterless xlIntlMacro reference passes CanHandle. Execute then
            ' stores IntegerType.Result(25) on the accessor and sets resolved to True before
            ' returning that same value.
            Dim res = IntegerType.Result(25)
            accessor.result = res
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

End Class

''' <summary>
''' The class has the same shape as the two before it; only Name, Id and the integer returned by
''' Execute differ.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class xlOpenXMLAddInResolver
    Inherits AbstractExcelResolver


    ''' <summary>
    ''' Registers the single constant action. The comment about default parameters means the
    ''' zero-argument form is the only one supported.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        ' no parameters are used by default
        Dim action_noparam = New action_noparam(ResolverActionAttributes.Constant)
        _actions.Add(action_noparam)

    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlOpenXMLAddIn"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelXlFileFormatType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' Lower-case key "excel.xlfileformat.xlopenxmladdin", derived from the Name
            ' "xlOpenXMLAddIn" under the same prefix rule.
            Return "excel.xlfileformat.xlopenxmladdin"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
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

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelXlFileFormatType.Id, IntegerType.Id)
        End Sub

        ''' <summary>
        ''' Has0Params is the only test, so nothing in scope or context can change whether this
        ''' action applies.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' Yields 55. Execute does not re-check the parameter count; the zero-parameter rule
            ' lives only in CanHandle.
            Dim res = IntegerType.Result(55)
            accessor.result = res
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

End Class

''' <summary>
''' Another MEF-exported resolver. Its action returns 53, one less than the xlOpenXMLTemplate
''' resolver that follows.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class xlOpenXMLTemplateMacroEnabledResolver
    Inherits AbstractExcelResolver


    ''' <summary>
    ''' Exactly one action is created and added. Adding a second action here would be the way to
    ''' accept argument-taking forms of this name.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        ' no parameters are used by default
        Dim action_noparam = New action_noparam(ResolverActionAttributes.Constant)
        _actions.Add(action_noparam)

    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlOpenXMLTemplateMacroEnabled"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelXlFileFormatType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' The key carries the full lower-cased Name, "xlopenxmltemplatemacroenabled", with no
            ' abbreviation.
            Return "excel.xlfileformat.xlopenxmltemplatemacroenabled"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "constant"
        End Get
    End Property

    ''' <summary>
    ''' Each resolver nests its own action_noparam, so the repeated short name never clashes. This
    ''' one is tied to its resolver only because InitializeMetadata constructs it.
    ''' </summary>
    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelXlFileFormatType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' Stores IntegerType.Result(53) on the accessor, then flags it resolved. The result is
            ' assigned before the flag, so a resolved accessor already holds its value.
            Dim res = IntegerType.Result(53)
            accessor.result = res
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

End Class

''' <summary>
''' Resolver for "xlOpenXMLTemplate", exported to MEF as an IElementResolver like the others.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class xlOpenXMLTemplateResolver
    Inherits AbstractExcelResolver


    ''' <summary>
    ''' Passes ResolverActionAttributes.Constant into the action. That value reaches
    ''' ElementResolverAction through the action's constructor, not through this class.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        ' no parameters are used by default
        Dim action_noparam = New action_noparam(ResolverActionAttributes.Constant)
        _actions.Add(action_noparam)

    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlOpenXMLTemplate"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelXlFileFormatType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' Key "excel.xlfileformat.xlopenxmltemplate". It differs from the macro-enabled key
            ' above only by the missing "macroenabled" suffix.
            Return "excel.xlfileformat.xlopenxmltemplate"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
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

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelXlFileFormatType.Id, IntegerType.Id)
        End Sub

        ''' <summary>
        ''' True only for an accessor with no parameters. The other three arguments are accepted but
        ''' unused.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' Yields 54, compared with 53 for the macro-enabled template resolver.
            Dim res = IntegerType.Result(54)
            accessor.result = res
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

End Class

''' <summary>
''' Resolver for "xlOpenXMLWorkbookMacroEnabled", exported through MEF like the rest of the file.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class xlOpenXMLWorkbookMacroEnabledResolver
    Inherits AbstractExcelResolver


    ''' <summary>
    ''' Fills _actions with a single zero-argument constant action, mirroring every sibling class.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        ' no parameters are used by default
        Dim action_noparam = New action_noparam(ResolverActionAttributes.Constant)
        _actions.Add(action_noparam)

    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlOpenXMLWorkbookMacroEnabled"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelXlFileFormatType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' The lower-case key must stay identical to what TypeId returns, because TypeId simply
            ' returns this property.
            Return "excel.xlfileformat.xlopenxmlworkbookmacroenabled"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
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

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelXlFileFormatType.Id, IntegerType.Id)
        End Sub

        ''' <summary>
        ''' An accessor with any parameters gets False here, so this action declines it.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' Yields 52, one more than the plain xlOpenXMLWorkbook value of 51.
            Dim res = IntegerType.Result(52)
            accessor.result = res
            ' Marking the accessor resolved records on the accessor that the value has been
            ' produced; the flag is set only after accessor.result has been assigned.
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

End Class

''' <summary>
''' Resolver for "xlOpenXMLWorkbook"; it has no members beyond those its siblings declare.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class xlOpenXMLWorkbookResolver
    Inherits AbstractExcelResolver


    ''' <summary>
    ''' One constant action is added; no argument-taking action is registered for this name.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        ' no parameters are used by default
        Dim action_noparam = New action_noparam(ResolverActionAttributes.Constant)
        _actions.Add(action_noparam)

    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlOpenXMLWorkbook"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelXlFileFormatType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' Key "excel.xlfileformat.xlopenxmlworkbook", following the shared
            ' prefix-plus-lower-cased-name rule.
            Return "excel.xlfileformat.xlopenxmlworkbook"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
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

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelXlFileFormatType.Id, IntegerType.Id)
        End Sub

        ''' <summary>
        ''' Parameter count is the only criterion; the resolver argument is not even checked against
        ''' the enclosing class.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' Worked case: a bare xlOpenXMLWorkbook reference yields IntegerType.Result(51),
            ' stored on accessor.result and returned.
            Dim res = IntegerType.Result(51)
            accessor.result = res
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

End Class

''' <summary>
''' Resolver for "xlSYLK", exported so a MEF container can find it among the IElementResolver parts.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class xlSYLKResolver
    Inherits AbstractExcelResolver


    ''' <summary>
    ''' A single action with the Constant attribute is the only entry added to _actions.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        ' no parameters are used by default
        Dim action_noparam = New action_noparam(ResolverActionAttributes.Constant)
        _actions.Add(action_noparam)

    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlSYLK"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelXlFileFormatType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' The Name "xlSYLK" becomes "xlsylk" in the key, since every letter is lower-cased
            ' under the shared prefix.
            Return "excel.xlfileformat.xlsylk"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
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

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelXlFileFormatType.Id, IntegerType.Id)
        End Sub

        ''' <summary>
        ''' Zero parameters gives True; one or more gives False.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' Yields 2, the smallest integer returned by any resolver in this file.
            Dim res = IntegerType.Result(2)
            accessor.result = res
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

End Class

''' <summary>
''' Resolver for "xlTemplate8"; its action returns the same integer as the xlTemplateResolver that
''' follows.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class xlTemplate8Resolver
    Inherits AbstractExcelResolver


    ''' <summary>
    ''' Registers its own action_noparam instance, so it shares no action object with the xlTemplate
    ''' resolver despite the equal result.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        ' no parameters are used by default
        Dim action_noparam = New action_noparam(ResolverActionAttributes.Constant)
        _actions.Add(action_noparam)

    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlTemplate8"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelXlFileFormatType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' The digit in "xltemplate8" keeps this key distinct from
            ' "excel.xlfileformat.xltemplate", even though both resolve to 17.
            Return "excel.xlfileformat.xltemplate8"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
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

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelXlFileFormatType.Id, IntegerType.Id)
        End Sub

        ''' <summary>
        ''' Accepts only the parameterless form, just as the xlTemplate resolver does.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' Yields 17, the same value xlTemplateResolver returns, so a result alone does not
            ' tell these two names apart.
            Dim res = IntegerType.Result(17)
            accessor.result = res
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

End Class

''' <summary>
''' Resolver for "xlTemplate", exported as an IElementResolver with the same members as its
''' siblings.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class xlTemplateResolver
    Inherits AbstractExcelResolver


    ''' <summary>
    ''' The one registered action is constant and takes no arguments.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        ' no parameters are used by default
        Dim action_noparam = New action_noparam(ResolverActionAttributes.Constant)
        _actions.Add(action_noparam)

    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlTemplate"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelXlFileFormatType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' Key "excel.xlfileformat.xltemplate". It differs from the xlTemplate8 key only by its
            ' ending, so lookups by this key must match it exactly.
            Return "excel.xlfileformat.xltemplate"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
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

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelXlFileFormatType.Id, IntegerType.Id)
        End Sub

        ''' <summary>
        ''' Returns True solely on Has0Params. Arguments supplied with xlTemplate make this action
        ''' decline.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' Yields 17, matching xlTemplate8Resolver. Changing one value does not change the
            ' other, because each Execute holds its own literal.
            Dim res = IntegerType.Result(17)
            accessor.result = res
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

End Class

''' <summary>
''' Resolver for "xlTextMac", one of four text-format names in this file with adjacent or nearby
''' values.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class xlTextMacResolver
    Inherits AbstractExcelResolver


    ''' <summary>
    ''' Adds the single constant action; without this call _actions would hold nothing for this
    ''' resolver.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        ' no parameters are used by default
        Dim action_noparam = New action_noparam(ResolverActionAttributes.Constant)
        _actions.Add(action_noparam)

    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlTextMac"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelXlFileFormatType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' Lower-case key "excel.xlfileformat.xltextmac", returned unchanged by TypeId.
            Return "excel.xlfileformat.xltextmac"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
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

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelXlFileFormatType.Id, IntegerType.Id)
        End Sub

        ''' <summary>
        ''' The same zero-parameter gate used by every action in the file.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' Yields 19. Among the text names, Windows gives 20, MSDOS gives 21 and Printer gives
            ' 36.
            Dim res = IntegerType.Result(19)
            accessor.result = res
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

End Class

''' <summary>
''' Resolver for "xlTextMSDOS"; the mixed-case "MSDOS" in Name is lower-cased in Id.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class xlTextMSDOSResolver
    Inherits AbstractExcelResolver


    ''' <summary>
    ''' One action, constant and argument-free, is the whole of this resolver's behaviour.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        ' no parameters are used by default
        Dim action_noparam = New action_noparam(ResolverActionAttributes.Constant)
        _actions.Add(action_noparam)

    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlTextMSDOS"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelXlFileFormatType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' Key "excel.xlfileformat.xltextmsdos", derived from Name by lower-casing.
            Return "excel.xlfileformat.xltextmsdos"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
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

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelXlFileFormatType.Id, IntegerType.Id)
        End Sub

        ''' <summary>
        ''' Declines any accessor that carries parameters.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' Yields 21, stored on the accessor before it is flagged resolved and then returned.
            Dim res = IntegerType.Result(21)
            accessor.result = res
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

End Class

''' <summary>
''' Resolver for "xlTextPrinter", exported to MEF in the same way as the other classes.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class xlTextPrinterResolver
    Inherits AbstractExcelResolver


    ''' <summary>
    ''' Registers the single Constant action; its construction passes
    ''' ResolverActionAttributes.Constant through to the base action.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        ' no parameters are used by default
        Dim action_noparam = New action_noparam(ResolverActionAttributes.Constant)
        _actions.Add(action_noparam)

    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlTextPrinter"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelXlFileFormatType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' Key "excel.xlfileformat.xltextprinter"; Name and Id must be changed together.
            Return "excel.xlfileformat.xltextprinter"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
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

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelXlFileFormatType.Id, IntegerType.Id)
        End Sub

        ''' <summary>
        ''' Only the parameterless form of xlTextPrinter is handled.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' Yields 36, well above the other text-format values of 19 to 21.
            Dim res = IntegerType.Result(36)
            accessor.result = res
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

End Class

''' <summary>
''' Resolver for "xlTextWindows", with the same member set as every sibling.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class xlTextWindowsResolver
    Inherits AbstractExcelResolver


    ''' <summary>
    ''' The sole action added to _actions accepts only a bare reference.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        ' no parameters are used by default
        Dim action_noparam = New action_noparam(ResolverActionAttributes.Constant)
        _actions.Add(action_noparam)

    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlTextWindows"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelXlFileFormatType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' Key "excel.xlfileformat.xltextwindows", returned by TypeId as well.
            Return "excel.xlfileformat.xltextwindows"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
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

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelXlFileFormatType.Id, IntegerType.Id)
        End Sub

        ''' <summary>
        ''' True when the accessor has zero parameters, otherwise False.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' Yields 20, between xlTextMac at 19 and xlTextMSDOS at 21.
            Dim res = IntegerType.Result(20)
            accessor.result = res
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

End Class

''' <summary>
''' Resolver for "xlUnicodeText", exported as an IElementResolver.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class xlUnicodeTextResolver
    Inherits AbstractExcelResolver


    ''' <summary>
    ''' A single zero-argument constant action is registered, as in every class here.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        ' no parameters are used by default
        Dim action_noparam = New action_noparam(ResolverActionAttributes.Constant)
        _actions.Add(action_noparam)

    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlUnicodeText"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelXlFileFormatType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' Key "excel.xlfileformat.xlunicodetext", following the shared naming rule.
            Return "excel.xlfileformat.xlunicodetext"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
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

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelXlFileFormatType.Id, IntegerType.Id)
        End Sub

        ''' <summary>
        ''' The parameter count is the only condition this action checks.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' Yields 42, wrapped by IntegerType.Result so the value carries the IntegerType
            ' declared in ResultTypeIds.
            Dim res = IntegerType.Result(42)
            accessor.result = res
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

End Class

''' <summary>
''' Resolver for "xlWebArchive", the last of the sixteen exported resolvers in this file.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class xlWebArchiveResolver
    Inherits AbstractExcelResolver


    ''' <summary>
    ''' Adds the one constant action. As elsewhere, arguments are not supported.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        ' no parameters are used by default
        Dim action_noparam = New action_noparam(ResolverActionAttributes.Constant)
        _actions.Add(action_noparam)

    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlWebArchive"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelXlFileFormatType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' Key "excel.xlfileformat.xlwebarchive", lower-cased from the Name "xlWebArchive".
            Return "excel.xlfileformat.xlwebarchive"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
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

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelXlFileFormatType.Id, IntegerType.Id)
        End Sub

        ''' <summary>
        ''' Accepts an accessor only when it has no parameters.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' Worked case: a bare xlWebArchive reference produces IntegerType.Result(45), which is
            ' stored on accessor.result, flagged resolved and returned.
            Dim res = IntegerType.Result(45)
            accessor.result = res
            accessor.resolved = True
            ' Returns the accessor's field rather than the local res, so the caller and the
            ' accessor hold the same value.
            Return accessor.result
        End Function
    End Class

End Class
