// Stand-in for the client side of Telerik's RadComboBox: the component $find returns for the
// drop-down list that RadComboBox.vb renders.
Type.registerNamespace("Telerik.Web.UI");

Telerik.Web.UI.RadComboBox = function (element) {
    Telerik.Web.UI.RadComboBox.initializeBase(this, [element]);
    this._items = [];
    for (var i = 0; i < element.options.length; i++)
        this._items.push(new Telerik.Web.UI.RadComboBoxItem(this, element.options[i]));
};

Telerik.Web.UI.RadComboBox.prototype = {
    get_allItems: function () { return this._items; },

    set_emptyMessage: function (text) {
        this._emptyMessage = text;
        this._showItems();
    },

    // Lists the visible items, or the empty message when none is.
    _showItems: function () {
        var list = this.get_element();
        list.options.length = 0;
        for (var i = 0; i < this._items.length; i++)
            if (this._items[i]._visible) list.add(this._items[i]._option);
        if (!list.options.length) list.add(new Option(this._emptyMessage || "", ""));
    }
};
Telerik.Web.UI.RadComboBox.registerClass("Telerik.Web.UI.RadComboBox", Sys.UI.Control);

Telerik.Web.UI.RadComboBoxItem = function (comboBox, option) {
    this._comboBox = comboBox;
    this._option = option;
    this._visible = true;
};

Telerik.Web.UI.RadComboBoxItem.prototype = {
    get_value: function () { return this._option.value; },
    get_attributes: function () { return this._option; },

    set_visible: function (visible) {
        this._visible = visible;
        this._comboBox._showItems();
    }
};
Telerik.Web.UI.RadComboBoxItem.registerClass("Telerik.Web.UI.RadComboBoxItem");

Sys.Application.notifyScriptLoaded();
