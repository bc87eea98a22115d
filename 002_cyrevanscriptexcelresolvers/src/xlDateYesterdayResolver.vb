' Supplies the fixed integer 39 for the name xlDateYesterday when it is used on a value typed
' ExcelXlPivotFilterTypeType.Id, such as the result of XlPivotFilterTypeResolver. The class is
' exported through MEF as an IElementResolver. InitializeMetadata registers one Constant action.
' That action's CanHandle admits only parameterless access, and its Execute stores an IntegerType
' result on the accessor.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common


<Export(GetType(IElementResolver))>
Public Class xlDateYesterdayResolver
    Inherits AbstractExcelResolver

    Public Sub New()
    End Sub


    Protected Overrides Sub InitializeMetadata()
        Dim _action_noparam = New action_noparam(ResolverActionAttributes.Constant)
        _actions.Add(_action_noparam)
    End Sub

    ' xlDateYesterday
    Public Class action_noparam
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The subject type ExcelXlPivotFilterTypeType.Id and the result type IntegerType.Id
            ' must match SubjectTypeIds and ResultTypeIds below.
            MyBase.New("noparam", attributes, ExcelXlPivotFilterTypeType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Any argument, as in xlDateYesterday(1), makes the action decline.
            If accessor.Has0Params() Then
                Return True
            End If
            Return False
        End Function

        ''' <summary>
        ''' Resolver, scope and context are never read, so every call yields 39 wherever the name
        ''' appears.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' 39
            Dim actionResult As Result = IntegerType.Result(39)
            accessor.result = actionResult
            accessor.resolved = True

            Return accessor.result
        End Function
    End Class


    Public Overrides ReadOnly Property Name() As String
        Get
            Return "xlDateYesterday"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelXlPivotFilterTypeType.Id
        End Get
    End Property


    ''' <summary>
    ''' The id is dotted under excel.xlpivotfiltertype, the id of the resolver whose result this one
    ''' takes as its subject.
    ''' </summary>
    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.xlpivotfiltertype.xldateyesterday"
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


End Class '/ xlDateYesterdayResolver
