// The toolkit tab controls of this site need no client patch (see stubs/AjaxControlToolkit).
