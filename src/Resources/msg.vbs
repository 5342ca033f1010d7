MsgBox "Your Windows 7 logon branding was changed successfully.", vbInformation, "Windows 7 Branding Changer"
