' Named integer values for list header styles, exposed in the cyrevan.script.excel namespace for
' script code.
Imports cyrevan.script.excel.resolvers
#If Not Excel_Bindings Then


Namespace Global.cyrevan.script.excel
    Public Enum ListHeaders
        xlListHeaderStyleDefault = 0
        xlListHeaderStyleNone = 2
        xlListHeaderStyleTableStyleLight = 3
        xlListHeaderStyleTableStyleMedium = 4
    End Enum
End Namespace


#End If
