' Exposes three named integer constants of the find look-in type to the script engine, each as a
' MEF-exported IElementResolver. All three take an ExcelXlFindLookInType value as their subject,
' which is the type XlFindLookInResolver yields, so each name is reached as a member of that
' resolved type. Each resolver registers one parameterless action whose Execute writes a fixed
' negative integer into the accessor, marks it resolved and returns it: -4144 for xlComments,
' -4123 for xlFormulas and -4163 for xlValues. The actions keep no state of their own between
' calls.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class xlCommentsResolver
    Inherits AbstractExcelResolver

    Class action_noparam
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Binds the action to look-in values and declares an integer result. This pair must
            ' stay equal to SubjectTypeIds and ResultTypeIds of the enclosing resolver, or the
            ' declared metadata would disagree with what the action handles.
            MyBase.New("noparam", attributes, ExcelXlFindLookInType.Id, IntegerType.Id)
        End Sub
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Accepts only a bare reference; a reference that carries parameters makes CanHandle
            ' return False.
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' IntegerType.Result wraps the literal as an integer-typed result, and that same
            ' object is both stored on the accessor and returned.
            accessor.result = IntegerType.Result(-4144)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Protected Overrides Sub InitializeMetadata()
        ' Only one action is registered, so a reference with parameters finds no match in this
        ' resolver.
        _actions.Add(New action_noparam(128))
    End Sub
    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlComments"
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelXlFindLookInType.Id
        End Get
    End Property
    Public Shared ReadOnly Property Id As String
        Get
            ' The dotted id nests this constant under excel.xlfindlookin, the Id of
            ' XlFindLookInResolver.
            Return "excel.xlfindlookin.xlcomments"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property
    ''' <summary>
    ''' Every constant-member resolver in these files reports the image key constant, while each
    ''' type resolver reports a key named after its own type.
    ''' </summary>
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "constant"
        End Get
    End Property
End Class

<Export(GetType(IElementResolver))>
Public Class xlFormulasResolver
    Inherits AbstractExcelResolver

    Class action_noparam
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelXlFindLookInType.Id, IntegerType.Id)
        End Sub
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' Differs from xlComments only in the integer, -4123, and in its name and id.
            accessor.result = IntegerType.Result(-4123)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Protected Overrides Sub InitializeMetadata()
        _actions.Add(New action_noparam(128))
    End Sub
    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlFormulas"
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelXlFindLookInType.Id
        End Get
    End Property
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.xlfindlookin.xlformulas"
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
End Class

<Export(GetType(IElementResolver))>
Public Class xlValuesResolver
    Inherits AbstractExcelResolver

    Class action_noparam
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelXlFindLookInType.Id, IntegerType.Id)
        End Sub
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' Yields -4163; the rest of this resolver mirrors the other two look-in members line
            ' for line.
            accessor.result = IntegerType.Result(-4163)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Protected Overrides Sub InitializeMetadata()
        _actions.Add(New action_noparam(128))
    End Sub
    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlValues"
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelXlFindLookInType.Id
        End Get
    End Property
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.xlfindlookin.xlvalues"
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
End Class
