' Resolves the parameterless member xlArabicBothStrict on an XlArabicModes element to the fixed
' integer 3. InitializeMetadata registers one nested action flagged ATTRIBUTE_GET. Its CanHandle
' admits only zero-parameter access, and its Execute wraps the literal with
' Common.IntegerType.Result, stores it on the accessor and marks it resolved. The subject id
' ExcelXlArabicModesType.Id is the result type of XlArabicModesResolver, which ties this constant
' to that element.
Imports System
Imports System.ComponentModel.Composition
Imports cyrevan.script
Imports cyrevan.script.common

''' <summary>
''' MEF Export registers the class under IElementResolver so composition can discover it.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class xlArabicBothStrictResolver : Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' ATTRIBUTE_GET marks the one action as a read.
        Dim action1 As New action_noparam(ATTRIBUTE_GET)
        Me._actions.Add(action1)
    End Sub

    Public Class action_noparam
        Inherits ElementResolverAction
        Sub New(ByVal attributes As ResolverActionAttributes)
            ' Subject XlArabicModes and result integer match SubjectTypeIds and ResultTypeIds
            ' below.
            MyBase.New("noparam", attributes, ExcelXlArabicModesType.Id, IntegerType.Id)
        End Sub


        Public Overrides Function CanHandle(ByVal resolver As IElementResolver _
                                 , ByVal scope As Scope _
                                 , ByVal context As ElementContext _
                                 , ByVal accessor As ElementAccessor) As Boolean
            ' True only for zero parameters.
            If accessor.Has0Params Then
                Return True
            Else
                Return False
            End If
        End Function

        ' [Property, ReadOnly] xlArabicBothStrict XlArabicModes As XlArabicModes 
        Public Overrides Function Execute(ByVal resolver As IElementResolver _
                               , ByVal scope As Scope _
                               , ByVal context As ElementContext _
                               , ByVal accessor As ElementAccessor) As Object
            Dim rtn As Common.Result
            ' No input is read, so every matching call yields 3.
            rtn = Common.IntegerType.Result(3)
            accessor.result = rtn
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "xlArabicBothStrict"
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
            ' Subject id "excel.xlarabicmodes" plus the lowercased name "xlarabicbothstrict".
            Return "excel.xlarabicmodes.xlarabicbothstrict"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            ' "constant" is the image key shared by every fixed-value resolver here.
            Return "constant"
        End Get
    End Property

End Class
