' Declares forty-six button fields of type ButtonNC on the shape form, as one partial section of
' the form class. The fields start as Nothing. Because they are declared WithEvents, any handler
' in the class that names one of them in a Handles clause follows whatever instance the field
' currently holds.
Namespace PASS_2010

    Partial Public NotInheritable Class ShapeFrm
        Inherits System.Windows.Forms.Form

        ''' <summary>
        ''' Assigning a new instance to a WithEvents field moves its Handles-based handlers from the
        ''' old instance to the new one. Assigning Nothing leaves them attached to no control.
        ''' Friend access lets code anywhere in the same assembly reach each field.
        ''' </summary>
        Friend WithEvents _buttonNc66 As Global.Controls.ButtonNC
        Friend WithEvents _buttonNc67 As Global.Controls.ButtonNC
        Friend WithEvents _buttonNc68 As Global.Controls.ButtonNC
        Friend WithEvents _buttonNc69 As Global.Controls.ButtonNC
        Friend WithEvents _buttonNc70 As Global.Controls.ButtonNC
        ''' <summary>
        ''' Fields are grouped by number into blocks of ten, each ascending: 66–70 first, then
        ''' 51–60, 41–50, 31–40 and 21–30. Declaration order has no effect at run time.
        ''' </summary>
        Friend WithEvents _buttonNc51 As Global.Controls.ButtonNC
        Friend WithEvents _buttonNc52 As Global.Controls.ButtonNC
        Friend WithEvents _buttonNc53 As Global.Controls.ButtonNC
        Friend WithEvents _buttonNc54 As Global.Controls.ButtonNC
        Friend WithEvents _buttonNc55 As Global.Controls.ButtonNC
        Friend WithEvents _buttonNc56 As Global.Controls.ButtonNC
        Friend WithEvents _buttonNc57 As Global.Controls.ButtonNC
        Friend WithEvents _buttonNc58 As Global.Controls.ButtonNC
        Friend WithEvents _buttonNc59 As Global.Controls.ButtonNC
        Friend WithEvents _buttonNc60 As Global.Controls.ButtonNC
        Friend WithEvents _buttonNc41 As Global.Controls.ButtonNC
        Friend WithEvents _buttonNc42 As Global.Controls.ButtonNC
        Friend WithEvents _buttonNc43 As Global.Controls.ButtonNC
        Friend WithEvents _buttonNc44 As Global.Controls.ButtonNC
        Friend WithEvents _buttonNc45 As Global.Controls.ButtonNC
        Friend WithEvents _buttonNc46 As Global.Controls.ButtonNC
        Friend WithEvents _buttonNc47 As Global.Controls.ButtonNC
        Friend WithEvents _buttonNc48 As Global.Controls.ButtonNC
        Friend WithEvents _buttonNc49 As Global.Controls.ButtonNC
        Friend WithEvents _buttonNc50 As Global.Controls.ButtonNC
        ''' <summary>
        ''' This block of ten, 31 through 40, follows the same pattern as the blocks around it.
        ''' </summary>
        Friend WithEvents _buttonNc31 As Global.Controls.ButtonNC
        Friend WithEvents _buttonNc32 As Global.Controls.ButtonNC
        Friend WithEvents _buttonNc33 As Global.Controls.ButtonNC
        Friend WithEvents _buttonNc34 As Global.Controls.ButtonNC
        Friend WithEvents _buttonNc35 As Global.Controls.ButtonNC
        Friend WithEvents _buttonNc36 As Global.Controls.ButtonNC
        Friend WithEvents _buttonNc37 As Global.Controls.ButtonNC
        Friend WithEvents _buttonNc38 As Global.Controls.ButtonNC
        Friend WithEvents _buttonNc39 As Global.Controls.ButtonNC
        Friend WithEvents _buttonNc40 As Global.Controls.ButtonNC
        Friend WithEvents _buttonNc21 As Global.Controls.ButtonNC
        Friend WithEvents _buttonNc22 As Global.Controls.ButtonNC
        Friend WithEvents _buttonNc23 As Global.Controls.ButtonNC
        Friend WithEvents _buttonNc24 As Global.Controls.ButtonNC
        Friend WithEvents _buttonNc25 As Global.Controls.ButtonNC
        Friend WithEvents _buttonNc26 As Global.Controls.ButtonNC
        Friend WithEvents _buttonNc27 As Global.Controls.ButtonNC
        Friend WithEvents _buttonNc28 As Global.Controls.ButtonNC
        Friend WithEvents _buttonNc29 As Global.Controls.ButtonNC
        Friend WithEvents _buttonNc30 As Global.Controls.ButtonNC
        ''' <summary>
        ''' This last field breaks the pattern: it is the only one numbered below 21, and no field
        ''' numbered 12 through 20 is declared here.
        ''' </summary>
        Friend WithEvents _buttonNc11 As Global.Controls.ButtonNC

    End Class

End Namespace
