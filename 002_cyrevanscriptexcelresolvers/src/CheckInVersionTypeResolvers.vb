' Exposes a check-in version type as a script element on an Excel subject, plus two named integer
' constants reached through it. Each class is exported through MEF as an IElementResolver and
' registers one zero-argument action in InitializeMetadata. That action's CanHandle accepts only
' accessors without parameters, and Execute stores its value on the accessor, marks it resolved
' and returns it. The chain has two steps. XlCheckInVersionTypeResolver turns an ExcelType subject
' into a Result tagged with ExcelXlCheckInVersionTypeType.Id, and that id is the SubjectTypeIds of
' both constant resolvers, which then yield fixed integers.
Imports System.ComponentModel.Composition
Imports UIAOffice
Imports cyrevan.script.common

''' <summary>
''' The MEF export lets a composition container discover this resolver together with the others,
''' without registering it by hand.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class xlCheckInMinorVersionResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        '  get xlCheckInMinorVersion
        Dim noparam = New action_noparam(ResolverActionAttributes.IntellisenseHidden)
        _actions.Add(noparam)

    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "xlCheckInMinorVersion"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            ' The subject is the element that XlCheckInVersionTypeResolver produces, so this
            ' constant is resolved against that result and not directly against an Excel subject.
            Return ExcelXlCheckInVersionTypeType.Id
        End Get
    End Property

    ''' <summary>
    ''' The shared Id lets other code refer to this resolver's type id without an instance; TypeId
    ''' returns the same string.
    ''' </summary>
    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.xlcheckinversiontype.xlcheckinminorversion"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property


    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "constant"
        End Get
    End Property

    Public Class action_noparam
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The subject and result ids given here match SubjectTypeIds and ResultTypeIds above,
            ' so the action and its resolver describe the same mapping.
            MyBase.New("noparam", attributes, ExcelXlCheckInVersionTypeType.Id, IntegerType.Id)

        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Any argument list, even one with a single argument, makes this action decline the
            ' accessor.
            If accessor.Has0Params Then
                Return True
            Else
                Return False
            End If

        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' The value is fixed at 0 whatever the scope or context. The result is kept on the
            ' accessor as well as returned, so callers can read it from there after Execute.
            Dim result = IntegerType.Result(0)
            accessor.result = result
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class

<Export(GetType(IElementResolver))> _
Public Class xlCheckInOverwriteVersionResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        '  get xlCheckInOverwriteVersion
        Dim noparam = New action_noparam(ResolverActionAttributes.IntellisenseHidden)
        _actions.Add(noparam)

    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "xlCheckInOverwriteVersion"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelXlCheckInVersionTypeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.xlcheckinversiontype.xlcheckinoverwriteversion"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property


    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "constant"
        End Get
    End Property

    Public Class action_noparam
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelXlCheckInVersionTypeType.Id, IntegerType.Id)

        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            Else
                Return False
            End If

        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' Same pattern as the minor-version constant, except that the value is fixed at 2.
            Dim result = IntegerType.Result(2)
            accessor.result = result
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class

<Export(GetType(IElementResolver))> _
Public Class XlCheckInVersionTypeResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        '  get xlCheckInVersionType
        Dim noparam = New action_noparam(ResolverActionAttributes.Default)
        _actions.Add(noparam)

    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "XlCheckInVersionType"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            ' The result type is the version-type id itself, which is the subject the two constant
            ' resolvers above require.
            Return ExcelXlCheckInVersionTypeType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            ' Resolved against a plain Excel subject, so this element is the entry point of the
            ' chain.
            Return ExcelType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.xlcheckinversiontype"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            ' This image key differs from the "constant" key used by the two member resolvers.
            Return "xlcheckinversiontype"
        End Get
    End Property

    Public Class action_noparam
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelType.Id, ExcelXlCheckInVersionTypeType.Id)

        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            Else
                Return False
            End If

        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' A bare Result with only TypeId set holds no value. Its type id alone is what lets
            ' the constant resolvers, whose subject is that id, apply to it.
            Dim result = New Result
            result.TypeId = ExcelXlCheckInVersionTypeType.Id
            accessor.result = result
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class
