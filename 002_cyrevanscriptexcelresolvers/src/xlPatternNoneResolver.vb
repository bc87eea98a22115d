' Gives xlPatternNone, accessed on a subject of ExcelXlPatternType.Id, the fixed integer value
' -4142. InitializeMetadata adds a single action_noparam, and that action accepts only
' parameterless access. On Execute it sets accessor.result to a new IntegerType Result, marks the
' accessor resolved and returns the result. Metadata properties report the name, a dotted Id and
' the integer result type.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class xlPatternNoneResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()

        ' Property is the attribute passed to the action.
        Dim action_noparam As New action_noparam(ResolverActionAttributes.Property)
        _actions.Add(action_noparam)

    End Sub


    Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelXlPatternType.Id, IntegerType.Id)
        End Sub

        ''' <summary>
        ''' Has0Params decides on its own: zero parameters gives True, and any other count gives
        ''' False.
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

            ' The negative literal -4142 is passed unchanged to IntegerType.Result.
            Dim res As Result = IntegerType.Result(-4142)
            accessor.result = res
            accessor.resolved = True
            Return accessor.result

        End Function

    End Class

    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlPatternNone"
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
            ' The id appends xlpatternnone to the excel.xlpattern parent id.
            Return "excel.xlpattern.xlpatternnone"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            ' Shares the constant image key with the other pattern values.
            Return "constant"
        End Get
    End Property
End Class
