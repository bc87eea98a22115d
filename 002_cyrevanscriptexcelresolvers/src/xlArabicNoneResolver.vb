' Resolves xlArabicNone on an XlArabicModes element to the fixed integer 0, the lowest of the four
' XlArabicModes constants in this set. One nested action, flagged ATTRIBUTE_GET, is registered by
' InitializeMetadata. CanHandle lets through only parameterless access. Execute ignores resolver,
' scope and context, wraps 0 with Common.IntegerType.Result, stores that on the accessor and sets
' resolved.
Imports System
Imports System.ComponentModel.Composition
Imports cyrevan.script
Imports cyrevan.script.common

''' <summary>
''' MEF Export exposes the class under the IElementResolver contract.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class xlArabicNoneResolver : Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' ATTRIBUTE_GET flags this single action as a read.
        Dim action1 As New action_noparam(ATTRIBUTE_GET)
        Me._actions.Add(action1)
    End Sub

    Public Class action_noparam
        Inherits ElementResolverAction
        Sub New(ByVal attributes As ResolverActionAttributes)
            ' Keep these two ids equal to SubjectTypeIds and ResultTypeIds below.
            MyBase.New("noparam", attributes, ExcelXlArabicModesType.Id, IntegerType.Id)
        End Sub


        Public Overrides Function CanHandle(ByVal resolver As IElementResolver _
                                 , ByVal scope As Scope _
                                 , ByVal context As ElementContext _
                                 , ByVal accessor As ElementAccessor) As Boolean
            ' Zero parameters gives True and anything else gives False.
            If accessor.Has0Params Then
                Return True
            Else
                Return False
            End If
        End Function

        ' [Property, ReadOnly] xlArabicNone XlArabicModes As XlArabicModes 
        Public Overrides Function Execute(ByVal resolver As IElementResolver _
                               , ByVal scope As Scope _
                               , ByVal context As ElementContext _
                               , ByVal accessor As ElementAccessor) As Object
            Dim rtn As Common.Result
            ' Fixed literal, so the returned value never depends on scope or context.
            rtn = Common.IntegerType.Result(0)
            accessor.result = rtn
            ' The caller can read the result from the accessor as well as from the return value.
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "xlArabicNone"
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
            ' Built as "excel.xlarabicmodes" plus the lowercased name.
            Return "excel.xlarabicmodes.xlarabicnone"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            ' Shares the "constant" image key with the other fixed-value resolvers.
            Return "constant"
        End Get
    End Property

End Class
