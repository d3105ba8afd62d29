' Adds a four-member enumeration to the partial form class.
Namespace MT
Partial Public Class MT_ITE_MAIN
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Members without explicit values count up from 0, so T_ITE is 3.
    ''' </summary>
    Enum CTRL_KEYPRESS
        T_ID
        T_GRO
        T_UOM
        T_ITE
    End Enum

End Class

End Namespace
