// Stand-in for the modal popup behaviour of AjaxControlToolkit: show() and hide() of the popup
// element, and show() at start when the server asked for it.
Type.registerNamespace('AjaxControlToolkit');

AjaxControlToolkit.ModalPopupBehavior = function (element) {
    AjaxControlToolkit.ModalPopupBehavior.initializeBase(this, [element]);
};

AjaxControlToolkit.ModalPopupBehavior.prototype = {
    get_popupElement: function () { return this._popupElement; },
    set_popupElement: function (value) { this._popupElement = value; },
    get_shown: function () { return this._shown; },
    set_shown: function (value) { this._shown = value; },
    initialize: function () {
        AjaxControlToolkit.ModalPopupBehavior.callBaseMethod(this, 'initialize');
        if (this._shown) { this.show(); } else { this.hide(); }
    },
    show: function () {
        var style = this._popupElement.style;
        style.position = 'fixed';
        style.top = '20%';
        style.left = '50%';
        style.transform = 'translateX(-50%)';
        style.display = '';
    },
    hide: function () { this._popupElement.style.display = 'none'; }
};

AjaxControlToolkit.ModalPopupBehavior.registerClass('AjaxControlToolkit.ModalPopupBehavior', Sys.UI.Behavior);
Sys.Application.notifyScriptLoaded();
