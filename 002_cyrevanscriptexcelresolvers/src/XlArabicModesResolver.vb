' Lets a script read XlArabicModes from an Excel element, producing an element typed
' ExcelXlArabicModesType.Id that carries no value. A single nested action is registered by
' InitializeMetadata. Its CanHandle accepts only parameterless access, and its Execute tags a new
' Result with the type id, stores it on the accessor and marks it resolved. Four resolvers in this
' set take this type id as their subject and return the integers 0 through 3, so they depend on
' the element built here.
Imports System
Imports System.ComponentModel.Composition
Imports cyrevan.script
Imports cyrevan.script.common

''' <summary>
''' Export places the class in the IElementResolver contract for MEF composition.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class XlArabicModesResolver : Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' Passes the zero value of ResolverActionAttributes, unlike the ATTRIBUTE_GET flag used by
        ' the constant resolvers.
        Dim action1 As New action_noparam(CType(0, ResolverActionAttributes))
        Me._actions.Add(action1)
    End Sub

    Public Class action_noparam
        Inherits ElementResolverAction
        Sub New(ByVal attributes As ResolverActionAttributes)
            ' The subject and result ids must stay equal to SubjectTypeIds and ResultTypeIds
            ' below.
            MyBase.New("noparam", attributes, ExcelType.Id, ExcelXlArabicModesType.Id)
        End Sub


        Public Overrides Function CanHandle(ByVal resolver As IElementResolver _
                                 , ByVal scope As Scope _
                                 , ByVal context As ElementContext _
                                 , ByVal accessor As ElementAccessor) As Boolean
            ' Any call with arguments is refused here.
            If accessor.Has0Params Then
                Return True
            Else
                Return False
            End If
        End Function

        ' [Property, ReadOnly] XlArabicModes Excel As Application 

        Public Overrides Function Execute(ByVal resolver As IElementResolver _
                               , ByVal scope As Scope _
                               , ByVal context As ElementContext _
                               , ByVal accessor As ElementAccessor) As Object
            ' get XlArabicModes and create element
            Dim rtn As Common.Result
            rtn = New common.Result()
            ' Only the type id is assigned, and no value is set.
            rtn.TypeId = ExcelXlArabicModesType.Id
            accessor.result = rtn
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "XlArabicModes"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return ExcelXlArabicModesType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            ' Lowercased dotted form of the name; TypeId returns it unchanged.
            Return "excel.xlarabicmodes"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "xlarabicmodes"
        End Get
    End Property

End Class
