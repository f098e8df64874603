Namespace PASS_2010
    Partial Class ShapeFrm
        Inherits System.Windows.Forms.Form

        Friend WithEvents buttonNc228 As Controls.ButtonNC
        Friend WithEvents buttonNc229 As Controls.ButtonNC
        Friend WithEvents buttonNc230 As Controls.ButtonNC
        Friend WithEvents buttonNc231 As Controls.ButtonNC
        Friend WithEvents buttonNc224 As Controls.ButtonNC
        Friend WithEvents buttonNc225 As Controls.ButtonNC
        Friend WithEvents buttonNc226 As Controls.ButtonNC
        Friend WithEvents buttonNc227 As Controls.ButtonNC
        Friend WithEvents buttonNc220 As Controls.ButtonNC
        Friend WithEvents buttonNc221 As Controls.ButtonNC
        Friend WithEvents buttonNc222 As Controls.ButtonNC
        Friend WithEvents buttonNc223 As Controls.ButtonNC
        Friend WithEvents buttonNc216 As Controls.ButtonNC
        Friend WithEvents buttonNc217 As Controls.ButtonNC
        Friend WithEvents buttonNc218 As Controls.ButtonNC
        Friend WithEvents buttonNc219 As Controls.ButtonNC
        Friend WithEvents buttonNc212 As Controls.ButtonNC
        Friend WithEvents buttonNc213 As Controls.ButtonNC
        Friend WithEvents buttonNc214 As Controls.ButtonNC
        Friend WithEvents buttonNc215 As Controls.ButtonNC
        Friend WithEvents buttonNc208 As Controls.ButtonNC
        Friend WithEvents buttonNc209 As Controls.ButtonNC
        Friend WithEvents buttonNc210 As Controls.ButtonNC
        Friend WithEvents buttonNc211 As Controls.ButtonNC
        Friend WithEvents buttonNc204 As Controls.ButtonNC
        Friend WithEvents buttonNc205 As Controls.ButtonNC
        Friend WithEvents buttonNc206 As Controls.ButtonNC
        Friend WithEvents buttonNc207 As Controls.ButtonNC
        Friend WithEvents buttonNc200 As Controls.ButtonNC
        Friend WithEvents buttonNc201 As Controls.ButtonNC
        Friend WithEvents buttonNc202 As Controls.ButtonNC
        Friend WithEvents buttonNc203 As Controls.ButtonNC
        Friend WithEvents buttonNc196 As Controls.ButtonNC
        Friend WithEvents buttonNc197 As Controls.ButtonNC
        Friend WithEvents buttonNc198 As Controls.ButtonNC
        Friend WithEvents buttonNc199 As Controls.ButtonNC
        Friend WithEvents buttonNc192 As Controls.ButtonNC
        Friend WithEvents buttonNc193 As Controls.ButtonNC
        Friend WithEvents buttonNc194 As Controls.ButtonNC
        Friend WithEvents buttonNc195 As Controls.ButtonNC
        Friend WithEvents buttonNc188 As Controls.ButtonNC
        Friend WithEvents buttonNc189 As Controls.ButtonNC
        Friend WithEvents buttonNc190 As Controls.ButtonNC
        Friend WithEvents buttonNc191 As Controls.ButtonNC
        Friend WithEvents buttonNc184 As Controls.ButtonNC
        Friend WithEvents buttonNc185 As Controls.ButtonNC
    End Class
End Namespace
