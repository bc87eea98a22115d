' Supplies xlPhoneticAlignDistributed as a constant integer reachable from an
' ExcelXlPhoneticAlignmentType.Id subject. The class is exported through MEF as an
' IElementResolver, and InitializeMetadata adds its only action. That action accepts parameterless
' access and resolves it to 3 by placing a new integer Result on the accessor, flagging it
' resolved and returning it. The metadata reports the integer result type and the constant image
' key.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class xlPhoneticAlignDistributedResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()

        ' Property is the attribute given to this action.
        Dim action_noparam As New action_noparam(ResolverActionAttributes.Property)
        _actions.Add(action_noparam)

    End Sub


    Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The base constructor receives the phonetic alignment type as subject and the integer
            ' type as result, matching the two type-id properties.
            MyBase.New("noparam", attributes, ExcelXlPhoneticAlignmentType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, _
                            ByVal accessor As ElementAccessor) As Boolean

            ' Only a zero-parameter access reaches the True return.
            If (accessor.Has0Params) Then
                Return True
            End If

            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, _
                            ByVal accessor As ElementAccessor) As Object

            ' Returns 3 here, one more than the 2 used by xlPhoneticAlignCenter under the same
            ' subject type.
            Dim res As Result = IntegerType.Result(3)
            accessor.result = res
            accessor.resolved = True
            Return accessor.result

        End Function

    End Class

    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlPhoneticAlignDistributed"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String

        Get
            Return IntegerType.Id
        End Get

    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelXlPhoneticAlignmentType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' The dotted id sits under the excel.xlphoneticalignment parent.
            Return "excel.xlphoneticalignment.xlphoneticaligndistributed"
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
