' Resolves xlArabicStrictFinalYaa on an XlArabicModes element to the fixed integer 2.
' InitializeMetadata registers a single nested action flagged ATTRIBUTE_GET. Its CanHandle passes
' only parameterless access, and its Execute turns 2 into a Result with Common.IntegerType.Result,
' stores it on the accessor and flags it resolved. The same integer 2 is also returned by
' xlColumnThenRow, so the subject type, not the number, tells the two apart.
Imports System
Imports System.ComponentModel.Composition
Imports cyrevan.script
Imports cyrevan.script.common

''' <summary>
''' MEF Export registers the class for discovery as an IElementResolver.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class xlArabicStrictFinalYaaResolver : Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' ATTRIBUTE_GET marks the one action as a read.
        Dim action1 As New action_noparam(ATTRIBUTE_GET)
        Me._actions.Add(action1)
    End Sub

    Public Class action_noparam
        Inherits ElementResolverAction
        Sub New(ByVal attributes As ResolverActionAttributes)
            ' These ids must match SubjectTypeIds and ResultTypeIds below.
            MyBase.New("noparam", attributes, ExcelXlArabicModesType.Id, IntegerType.Id)
        End Sub


        Public Overrides Function CanHandle(ByVal resolver As IElementResolver _
                                 , ByVal scope As Scope _
                                 , ByVal context As ElementContext _
                                 , ByVal accessor As ElementAccessor) As Boolean
            ' True with zero parameters; False whenever an argument is given.
            If accessor.Has0Params Then
                Return True
            Else
                Return False
            End If
        End Function

        ' [Property, ReadOnly] xlArabicStrictFinalYaa XlArabicModes As XlArabicModes 
        Public Overrides Function Execute(ByVal resolver As IElementResolver _
                               , ByVal scope As Scope _
                               , ByVal context As ElementContext _
                               , ByVal accessor As ElementAccessor) As Object
            Dim rtn As Common.Result
            ' The inputs are unused, so each matching call gives 2.
            rtn = Common.IntegerType.Result(2)
            accessor.result = rtn
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "xlArabicStrictFinalYaa"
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
            ' Name lowercased and appended to the subject id "excel.xlarabicmodes".
            Return "excel.xlarabicmodes.xlarabicstrictfinalyaa"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            ' Shared "constant" image key.
            Return "constant"
        End Get
    End Property

End Class
