' Answers the script member xlParamTypeReal on an ExcelXlParameterDataTypeType value with the
' integer 7. The class is found by composition through its IElementResolver export.
' InitializeMetadata registers a single action, which accepts only zero-argument access and, when
' executed, writes the constant to the accessor and marks it resolved.
Imports System.ComponentModel.Composition

Imports cyrevan.script.common


''' <summary>
''' The export is how composition includes this resolver among the IElementResolver parts.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class xlParamTypeRealResolver
    Inherits AbstractExcelResolver

#Region "action_noparam"

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The name "noparam" plus these two ids must agree with the resolver's SubjectTypeIds
            ' and ResultTypeIds.
            MyBase.New("noparam", attributes, ExcelXlParameterDataTypeType.Id,
                        IntegerType.Id)
        End Sub


        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
                    ' Only Has0Params counts here. Any arguments make the result False.
                    If accessor.Has0Params Then
                        Return True
                    End If
                    Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
                ' Example: IntegerType.Result(7) is stored in accessor.result, resolved turns
                ' True, and the stored value is returned rather than the local.
                Dim result = IntegerType.Result(7)
                accessor.result = result
                accessor.resolved = True
                Return accessor.result
        End Function

    End Class

#End Region

    Protected Overrides Sub InitializeMetadata()
        ' One action, flagged StaticMember, is the only entry added to the inherited _actions
        ' list.
        Dim action_noparam As New action_noparam(ResolverActionAttributes.StaticMember)
        _actions.Add(action_noparam)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlParamTypeReal"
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
            ' TypeId repeats this shared id, so instance and type identification agree.
            Return "excel.xlparameterdatatype.xlparamtypereal"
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
