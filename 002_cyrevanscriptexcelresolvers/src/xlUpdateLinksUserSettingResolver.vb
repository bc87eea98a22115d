' Resolves xlUpdateLinksUserSetting, reached from an XlUpdateLinks-typed subject, to an integer
' Result. The resolver declares ExcelXlUpdateLinksType.Id as its subject and IntegerType.Id as its
' result. It registers one Constant action, which checks for a parameterless access and writes the
' fixed value into the accessor.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class xlUpdateLinksUserSettingResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        Dim a As New action_noparam(ResolverActionAttributes.Constant)
        _actions.Add(a)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlUpdateLinksUserSetting"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelXlUpdateLinksType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' The Id nests under the category id "excel.xlupdatelinks" and appends the lowercased
            ' Name. The prefix is a literal and must be edited by hand if the category id changes.
            Return "excel.xlupdatelinks.xlupdatelinksusersetting"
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


    Public Class action_noparam
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The subject and result ids must stay equal to SubjectTypeIds and ResultTypeIds
            ' above.
            MyBase.New("noparam", attributes, ExcelXlUpdateLinksType.Id, IntegerType.Id)
        End Sub
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, _
                                            ByVal scope As Scope, _
                                            ByVal context As ElementContext, _
                                            ByVal accessor As ElementAccessor) As Boolean

            ' Accesses with parameters are declined, since this is the class's only action.
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function
        Public Overrides Function Execute(ByVal resolver As IElementResolver, _
                                          ByVal scope As Scope, _
                                          ByVal context As ElementContext, _
                                          ByVal accessor As ElementAccessor) As Object

            ' A parameterless access yields IntegerType.Result(1). The object is stored in
            ' accessor.result, marked resolved and returned.
            Dim res As Result = IntegerType.Result(1) ' xlUpdateLinksUserSetting = 1
            accessor.result = res
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

End Class
