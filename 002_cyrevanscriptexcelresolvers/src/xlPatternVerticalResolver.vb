' Provides xlPatternVertical, accessed on a subject typed ExcelXlPatternType.Id, as the integer
' -4166. The nested action is constructed with the subject and result type ids, accepts only an
' access without parameters, and in Execute assigns a new IntegerType Result to the accessor and
' marks it resolved. Outer properties give the same type ids and the constant image key, so the
' metadata matches the action.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class xlPatternVerticalResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()

        ' Property is the attribute supplied to the action.
        Dim action_noparam As New action_noparam(ResolverActionAttributes.Property)
        _actions.Add(action_noparam)

    End Sub


    Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelXlPatternType.Id, IntegerType.Id)
        End Sub

        ''' <summary>
        ''' Declines any access with parameters by returning False.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, _
                            ByVal accessor As ElementAccessor) As Boolean

            If (accessor.Has0Params) Then
                Return True
            End If

            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, _
                            ByVal accessor As ElementAccessor) As Object

            ' The literal -4166 is the only data this resolver produces; scope and context do not
            ' affect it.
            Dim res As Result = IntegerType.Result(-4166)
            accessor.result = res
            accessor.resolved = True
            Return accessor.result

        End Function

    End Class

    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlPatternVertical"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String

        Get
            Return IntegerType.Id
        End Get

    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelXlPatternType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' Dotted lowercase id under the excel.xlpattern parent.
            Return "excel.xlpattern.xlpatternvertical"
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
