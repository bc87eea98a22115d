' Gives the script member xlParamTypeInteger, read from an ExcelXlParameterDataTypeType subject,
' the integer value 4. Composition finds the resolver through its IElementResolver export. The
' single action set up in InitializeMetadata accepts only zero-argument accesses and, on Execute,
' stores the constant on the accessor and flags it resolved.
Imports System.ComponentModel.Composition

Imports cyrevan.script.common


''' <summary>
''' Because of the export, this class becomes one of the IElementResolver parts that composition can
''' supply.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class xlParamTypeIntegerResolver
    Inherits AbstractExcelResolver

#Region "action_noparam"

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The action receives the name "noparam", the subject id
            ' ExcelXlParameterDataTypeType.Id and the result id IntegerType.Id. The resolver's
            ' properties report the same pair.
            MyBase.New("noparam", attributes, ExcelXlParameterDataTypeType.Id,
                        IntegerType.Id)
        End Sub


        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
                    ' Any access with parameters makes CanHandle return False.
                    If accessor.Has0Params Then
                        Return True
                    End If
                    Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
                ' For xlParamTypeInteger the constant is 4. The accessor gets
                ' IntegerType.Result(4), resolved is set True, and that result is returned.
                Dim result = IntegerType.Result(4)
                accessor.result = result
                accessor.resolved = True
                Return accessor.result
        End Function

    End Class

#End Region

    Protected Overrides Sub InitializeMetadata()
        ' One StaticMember action is registered in the inherited _actions list.
        Dim action_noparam As New action_noparam(ResolverActionAttributes.StaticMember)
        _actions.Add(action_noparam)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlParamTypeInteger"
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
            ' TypeId returns this shared string, which keeps the instance id and the shared id
            ' identical.
            Return "excel.xlparameterdatatype.xlparamtypeinteger"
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
