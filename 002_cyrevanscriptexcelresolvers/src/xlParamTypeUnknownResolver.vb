' Answers the script member xlParamTypeUnknown on an ExcelXlParameterDataTypeType value with the
' integer 0. The resolver is exported as an IElementResolver, and its single action is registered
' in InitializeMetadata. That action handles only parameterless access and writes the constant
' into the accessor's result, flagging the accessor resolved.
Imports System.ComponentModel.Composition

Imports cyrevan.script.common


''' <summary>
''' Exporting under IElementResolver makes the resolver visible to composition.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class xlParamTypeUnknownResolver
    Inherits AbstractExcelResolver

#Region "action_noparam"

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Subject and result ids given here must stay in step with SubjectTypeIds and
            ' ResultTypeIds on the resolver.
            MyBase.New("noparam", attributes, ExcelXlParameterDataTypeType.Id,
                        IntegerType.Id)
        End Sub


        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
                    ' True only when Has0Params holds. Otherwise False.
                    If accessor.Has0Params Then
                        Return True
                    End If
                    Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
                ' A result of 0 still counts as resolved. IntegerType.Result(0) is stored,
                ' resolved is set True whatever the value, and the stored result is returned.
                Dim result = IntegerType.Result(0)
                accessor.result = result
                accessor.resolved = True
                Return accessor.result
        End Function

    End Class

#End Region

    Protected Overrides Sub InitializeMetadata()
        ' The single action is flagged StaticMember and added to the inherited _actions.
        Dim action_noparam As New action_noparam(ResolverActionAttributes.StaticMember)
        _actions.Add(action_noparam)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlParamTypeUnknown"
        End Get
    End Property





    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property


    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelXlParameterDataTypeType.Id
        End Get
    End Property


    Public Shared ReadOnly Property Id As String
        Get
            ' TypeId returns this shared id, so the instance and the type report the same string.
            Return "excel.xlparameterdatatype.xlparamtypeunknown"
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
