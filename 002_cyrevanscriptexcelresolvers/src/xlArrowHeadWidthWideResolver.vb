' Exposes xlArrowHeadWidthWide as a member of the XlArrowHeadWidth group. It is applied with no
' arguments to a subject of type ExcelXlArrowHeadWidthType and resolves to the integer 3. MEF
' exports the class as an IElementResolver, and InitializeMetadata registers its single action.
' That action's Execute places an IntegerType result into the accessor and flags the accessor as
' resolved.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class xlArrowHeadWidthWideResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' Registered as a constant, while the XlArrowHeadWidth group resolver uses None.
        Dim def As New action_noparam(ResolverActionAttributes.Constant)
        ' Exactly one action is stored in the inherited _actions list.
        _actions.Add(def)

    End Sub

    Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Subject is the arrowhead-width group id and result is IntegerType.Id; keep both
            ' equal to SubjectTypeIds and ResultTypeIds below.
            MyBase.New("noparam", attributes, ExcelXlArrowHeadWidthType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As cyrevan.script.common.IElementResolver, _
                          ByVal scope As cyrevan.script.common.Scope, _
                          ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Boolean

            ' Only a reference with zero parameters is handled; any argument leads to False.
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As cyrevan.script.common.IElementResolver, _
                         ByVal scope As cyrevan.script.common.Scope, _
                         ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Object

            ' The result is always 3, taken from IntegerType.Result, and the surrounding scope or
            ' context is not read.
            Dim r As Result = IntegerType.Result(3)
            accessor.result = r

            ' The result is stored before resolved is set, and the same object is what the method
            ' returns.
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

#Region "Meta"
    Public Overrides ReadOnly Property Name() As String
        Get
            Return "xlArrowHeadWidthWide"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelXlArrowHeadWidthType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            ' The group id "excel.xlarrowheadwidth" followed by a dot prefixes this member id.
            Return "excel.xlarrowheadwidth.xlarrowheadwidthwide"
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

#End Region 'Meta

    Public Sub New()
        MyBase.New()
    End Sub

End Class
