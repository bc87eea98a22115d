' Provides the underline-style family of script-element resolvers. A type resolver turns an Excel
' subject into a typed XlUnderlineStyle handle, and five member resolvers each take that handle as
' subject and yield a fixed integer. Resolution runs from the Excel object to the style type and
' then to a named member, matching the dotted Id strings. All six classes are MEF-exported as
' IElementResolver and register a single nested action that handles only zero-parameter
' references.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

''' <summary>
''' Entry point of the group: its result type, ExcelXlUnderlineStyleType, is the subject type of
''' every member resolver in this file.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class XlUnderlineStyleResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' Registers its action with attribute value 0, whereas the members use Convertaion. The
        ' unqualified action_noparam refers to this class's own nested type.
        _actions.Add(New action_noparam(0))
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "XlUnderlineStyle"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return ExcelXlUnderlineStyleType.Id
        End Get
    End Property

    ''' <summary>
    ''' The subject is the Excel type itself, so this resolver applies directly to the Excel object
    ''' rather than to another type handle.
    ''' </summary>
    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelType.Id
        End Get
    End Property

    ''' <summary>
    ''' Member ids extend this string, for example "excel.xlunderlinestyle.xlunderlinestylesingle".
    ''' </summary>
    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.xlunderlinestyle"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "xlunderlinestyle"
        End Get
    End Property

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            ' Subject ExcelType and result ExcelXlUnderlineStyleType must mirror the enclosing
            ' class's SubjectTypeIds and ResultTypeIds.
            MyBase.New("noparam", attributes, ExcelType.Id, ExcelXlUnderlineStyleType.Id)
        End Sub

        ''' <summary>
        ''' Any parameter count other than zero makes the action decline the element.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            Else
                Return False
            End If
        End Function

        ''' <summary>
        ''' Returns a Result with only its TypeId set, a typed handle with no value that the member
        ''' resolvers consume. It is stored on the accessor, flagged resolved, and returned.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim res As Result = New Result
            res.TypeId = ExcelXlUnderlineStyleType.Id
            accessor.result = res
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

End Class

''' <summary>
''' Member resolver whose subject is the underline-style type and whose result is an integer
''' constant.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class xlUnderlineStyleNoneResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' Convertaion is used by every member resolver in this file.
        _actions.Add(New action_noparam(ResolverActionAttributes.Convertaion))
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "xlUnderlineStyleNone"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelXlUnderlineStyleType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.xlunderlinestyle.xlunderlinestylenone"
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

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelXlUnderlineStyleType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' A zero-argument xlUnderlineStyleNone reference resolves to -4142.
            Dim res As Result = IntegerType.Result(-4142)
            accessor.result = res
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

End Class

''' <summary>
''' Member resolver for xlUnderlineStyleDouble; only Name, Id and the constant differ from its
''' siblings.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class xlUnderlineStyleDoubleResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        _actions.Add(New action_noparam(ResolverActionAttributes.Convertaion))
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "xlUnderlineStyleDouble"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelXlUnderlineStyleType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.xlunderlinestyle.xlunderlinestyledouble"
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

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelXlUnderlineStyleType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' A zero-argument xlUnderlineStyleDouble reference resolves to -4119.
            Dim res As Result = IntegerType.Result(-4119)
            accessor.result = res
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class

''' <summary>
''' Member resolver for xlUnderlineStyleDoubleAccounting, built on the same pattern.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class xlUnderlineStyleDoubleAccountingResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        _actions.Add(New action_noparam(ResolverActionAttributes.Convertaion))
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "xlUnderlineStyleDoubleAccounting"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelXlUnderlineStyleType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.xlunderlinestyle.xlunderlinestyledoubleaccounting"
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

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelXlUnderlineStyleType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' Resolves to 5. The same integer is produced by xlExponentialResolver, but that
            ' resolver declares a different subject type id.
            Dim res As Result = IntegerType.Result(5)
            accessor.result = res
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class

''' <summary>
''' Member resolver for xlUnderlineStyleSingle, built on the same pattern.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class xlUnderlineStyleSingleResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        _actions.Add(New action_noparam(ResolverActionAttributes.Convertaion))
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "xlUnderlineStyleSingle"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelXlUnderlineStyleType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.xlunderlinestyle.xlunderlinestylesingle"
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

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelXlUnderlineStyleType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' A zero-argument xlUnderlineStyleSingle reference resolves to 2.
            Dim res As Result = IntegerType.Result(2)
            accessor.result = res
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class

''' <summary>
''' Member resolver for xlUnderlineStyleSingleAccounting, built on the same pattern.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class xlUnderlineStyleSingleAccountingResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        _actions.Add(New action_noparam(ResolverActionAttributes.Convertaion))
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "xlUnderlineStyleSingleAccounting"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelXlUnderlineStyleType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.xlunderlinestyle.xlunderlinestylesingleaccounting"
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

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelXlUnderlineStyleType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' Resolves to 4, which sits between the Single value (2) and the DoubleAccounting
            ' value (5).
            Dim res As Result = IntegerType.Result(4)
            accessor.result = res
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class
