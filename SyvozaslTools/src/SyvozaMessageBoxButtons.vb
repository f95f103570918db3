''' <summary>
''' Button sets of SyvozaMessage (see frmMessageBox). NoYes and NoYesCancel are YesNo and
''' YesNoCancel with Enter on No. The other names are the same sets under the names callers use.
''' </summary>
Public Enum SyvozaMessageBoxButtons
    OK
    OKCancel
    YesNo
    NoYes
    YesNoCancel
    NoYesCancel
    AbortRetryIgnore
    OKOnly = OK
    btOK = OK
    Bt_Ok = OK
    slOk = OK
    slYesNo = YesNo
    YesNoCancelDetails = YesNoCancel
End Enum

''' <summary>
''' Field type of a fixed-width or delimited import item (cItemDesc). slText and slDecimal are
''' tstring and tmoney under the names 006 uses.
''' </summary>
Public Enum ItemTypes
    tstring
    tint
    tlong
    tmoney
    tmoneyCent
    tdict
    unused
    slText = tstring
    slDecimal = tmoney
End Enum
