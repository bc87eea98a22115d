' Supplies xlPriorityNormal, an integer constant whose subject type is ExcelXlPriorityType. Access
' without arguments resolves to -4143. That is the smallest of the three priority values; High and
' Low are -4127 and -4134. Metadata lives on the outer class, and the nested action does the
' matching and returns the fixed integer.
Imports System.ComponentModel.Composition
Imports cyrevan
Imports cyrevan.script.common


''' <summary>
''' The MEF Export makes this class discoverable under IElementResolver.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class xlPriorityNormalResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' Queriable, in line with every leaf constant here.
        _actions.Add(New action_noparam(ResolverActionAttributes.Queriable))
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "xlPriorityNormal"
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
    ''' Nested under the "excel.xlpriority" prefix; TypeId returns this id.
    ''' </summary>
    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.xlpriority.xlprioritynormal"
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
            ' The subject and result ids mirror SubjectTypeIds and ResultTypeIds above.
            MyBase.New("noparam", attributes, ExcelXlPriorityType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Accepts parameterless access only.
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' The literal -4143 is wrapped as an integer Result, saved on the accessor, flagged
            ' resolved and returned, independent of scope and context.
            Dim actionResult As Result = IntegerType.Result(-4143)
            accessor.result = actionResult
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

End Class
