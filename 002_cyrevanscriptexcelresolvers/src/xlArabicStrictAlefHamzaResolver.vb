' Resolves xlArabicStrictAlefHamza on an XlArabicModes element to the fixed integer 1.
' InitializeMetadata adds one nested action flagged ATTRIBUTE_GET. That action's CanHandle accepts
' only zero-parameter access, and Execute wraps 1 through Common.IntegerType.Result, places it on
' the accessor and marks it resolved. Its subject type ExcelXlArabicModesType.Id is produced by
' XlArabicModesResolver, so this lookup follows that one.
Imports System
Imports System.ComponentModel.Composition
Imports cyrevan.script
Imports cyrevan.script.common

''' <summary>
''' The MEF Export attribute lets a container collect the class as an IElementResolver.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class xlArabicStrictAlefHamzaResolver : Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' One read action, flagged ATTRIBUTE_GET.
        Dim action1 As New action_noparam(ATTRIBUTE_GET)
        Me._actions.Add(action1)
    End Sub

    Public Class action_noparam
        Inherits ElementResolverAction
        Sub New(ByVal attributes As ResolverActionAttributes)
            ' The subject and result ids mirror SubjectTypeIds and ResultTypeIds below and should
            ' change with them.
            MyBase.New("noparam", attributes, ExcelXlArabicModesType.Id, IntegerType.Id)
        End Sub


        Public Overrides Function CanHandle(ByVal resolver As IElementResolver _
                                 , ByVal scope As Scope _
                                 , ByVal context As ElementContext _
                                 , ByVal accessor As ElementAccessor) As Boolean
            ' Accesses that supply arguments are rejected.
            If accessor.Has0Params Then
                Return True
            Else
                Return False
            End If
        End Function

        ' [Property, ReadOnly] xlArabicStrictAlefHamza XlArabicModes As XlArabicModes 
        Public Overrides Function Execute(ByVal resolver As IElementResolver _
                               , ByVal scope As Scope _
                               , ByVal context As ElementContext _
                               , ByVal accessor As ElementAccessor) As Object
            Dim rtn As Common.Result
            ' Constant 1, with nothing from the inputs used.
            rtn = Common.IntegerType.Result(1)
            accessor.result = rtn
            ' Setting resolved on the shared accessor reports the outcome to the caller alongside
            ' the returned value.
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "xlArabicStrictAlefHamza"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelXlArabicModesType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            ' For example "excel.xlarabicmodes" followed by "xlarabicstrictalefhamza", the Name
            ' lowercased.
            Return "excel.xlarabicmodes.xlarabicstrictalefhamza"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            ' Same "constant" key as the sibling constant resolvers.
            Return "constant"
        End Get
    End Property

End Class
