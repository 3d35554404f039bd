// The project choice: a project or batch type change posts the page back (the lists are AutoPostBack); nothing more here.
