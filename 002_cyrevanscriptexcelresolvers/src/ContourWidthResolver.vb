' Reads or writes the contour width of an Excel 3-D format object as a Double. The resolver is
' MEF-exported as an IElementResolver with one nested action, registered in InitializeMetadata.
' The action accepts only a previous result typed as a 3-D format. On a set it assigns the
' script's Double to the late-bound property and keeps the 3-D format as the chain result. On a
' get it returns the property value as a Double result.
Imports cyrevan.script.common
Imports System.ComponentModel.Composition

<Export(GetType(IElementResolver))> _
Public Class ContourWidthResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' This action's constructor ids mirror SubjectTypeIds and ResultTypeIds, so both pairs
        ' must change together.
        Dim action As New action_threedformat_contourwidth(0)
        Me._actions.Add(action)
    End Sub
    Public Overrides ReadOnly Property Name As String
        Get
            Return "ContourWidth"
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelThreeDFormatType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return DoubleType.Id
        End Get
    End Property
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.contourwidth"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "contourwidth"
        End Get
    End Property

    Class action_threedformat_contourwidth
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("threedformat", attributes, ExcelThreeDFormatType.Id, DoubleType.Id)
        End Sub
        Public Overrides Function CanHandle(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Boolean
            ' Only an exact ExcelThreeDFormatType.Id match is accepted; every other subject
            ' returns False.
            If accessor.prev.result.TypeId = ExcelThreeDFormatType.Id Then
                Return True
            Else
                Return False
            End If
        End Function
        Public Overrides Function Execute(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Object
            If accessor.isSettingValue Then
                ' The script value is read as a Double and passed as a number, so the current
                ' culture plays no part. Late binding converts it to the property's type.
                Dim argStr As Double = accessor.value.DoubleVal
                Dim subj As Object = accessor.prev.result.Obj
                subj.ContourWidth = argStr
                ' After a set the result is the 3-D format itself. For example, assigning 2.5
                ' leaves the chain on the same format object, not on the number 2.5.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim subj As Object = accessor.prev.result.Obj
                ' The read is late-bound on Object, so an unexpected return type is only caught by
                ' DoubleType.Result or later use.
                Dim result = subj.ContourWidth()
                accessor.result = DoubleType.Result(result)
                accessor.resolved = True
            End If
            ' Both branches set resolved to True before returning, so the accessor is always
            ' marked handled on this path.
            Return accessor.result
        End Function
    End Class
End Class
