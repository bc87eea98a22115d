' Supplies xlPriorityLow, an integer constant taking an ExcelXlPriorityType subject. Without
' arguments it resolves to -4134, which lies between Normal (-4143) and High (-4127) numerically.
' The outer class exposes name, type ids and icon key, and the nested action matches parameterless
' access and builds the integer result.
Imports System.ComponentModel.Composition
Imports cyrevan
Imports cyrevan.script.common


''' <summary>
''' The MEF Export registers this class as an IElementResolver.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class xlPriorityLowResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' Queriable, like the sibling priority constants.
        _actions.Add(New action_noparam(ResolverActionAttributes.Queriable))
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "xlPriorityLow"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelXlPriorityType.Id

        End Get
    End Property

    ''' <summary>
    ''' A child of the "excel.xlpriority" prefix; TypeId echoes it.
    ''' </summary>
    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.xlpriority.xlprioritylow"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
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
            ' Binds "noparam" to the priority subject and an integer result.
            MyBase.New("noparam", attributes, ExcelXlPriorityType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' A call with arguments gets False.
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' Trace: zero-parameter access passes CanHandle, so -4134 becomes an integer Result,
            ' is placed on the accessor, is marked resolved and is returned.
            Dim actionResult As Result = IntegerType.Result(-4134)
            accessor.result = actionResult
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

End Class
