' Exposes two named integer constants to the script engine, each as a resolver exported through
' MEF under IElementResolver so the composition container can discover it. Both resolvers take an
' ExcelXlFilterActionType value as their subject, which is the type XlFilterActionResolver
' produces, so these names are reached as members of that resolved type. Each resolver registers
' one action that accepts only a bare reference with no parameters and answers with a fixed
' integer: xlFilterCopy gives 2 and xlFilterInPlace gives 1.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class xlFilterCopyResolver
    Inherits AbstractExcelResolver

    Class action_noparam
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The subject type id limits this action to values of the filter-action type, and the
            ' result type id declares an integer outcome, matching SubjectTypeIds and
            ' ResultTypeIds below.
            MyBase.New("noparam", attributes, ExcelXlFilterActionType.Id, IntegerType.Id)
        End Sub
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Only a reference with no parameters is accepted; any arguments make CanHandle return
            ' False, so this action declines it.
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' The constant is stored on the accessor and flagged as resolved before being
            ' returned, so code reading the accessor and code using the return value see the same
            ' result object.
            accessor.result = IntegerType.Result(2)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Protected Overrides Sub InitializeMetadata()
        ' One action is registered. Every constant-member resolver in these files passes 128 as
        ' its attribute value, while the type resolvers pass 0.
        _actions.Add(New action_noparam(128))
    End Sub
    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlFilterCopy"
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelXlFilterActionType.Id
        End Get
    End Property
    ''' <summary>
    ''' The dotted Id nests this member under excel.xlfilteraction, the Id of
    ''' XlFilterActionResolver, and TypeId below returns it unchanged.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.xlfilteraction.xlfiltercopy"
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
Public Class xlFilterInPlaceResolver
    Inherits AbstractExcelResolver

    Class action_noparam
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelXlFilterActionType.Id, IntegerType.Id)
        End Sub
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' Same flow as xlFilterCopy but yields 1, so the two members of this type resolve to
            ' distinct integers.
            accessor.result = IntegerType.Result(1)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Protected Overrides Sub InitializeMetadata()
        _actions.Add(New action_noparam(128))
    End Sub
    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlFilterInPlace"
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelXlFilterActionType.Id
        End Get
    End Property
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.xlfilteraction.xlfilterinplace"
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
