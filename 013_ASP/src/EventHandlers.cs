/*
 * Delegate signatures for filter, record-count, cancel-edit and account events; save and delete
 * share AccountEventArgs, and ApplyRecordCount carries TableHeaderEventArgs.
 */
using System;

public delegate void ApplyFilterEventHandler(object sender, ApplyFilterEventArgs e);

public delegate void ApplyRecordCountEventHandler(object sender, TableHeaderEventArgs e);

public delegate void CancelEditEventHandler(object sender, EventArgs e);

public delegate void DeleteAccountEventHandler(object sender, AccountEventArgs e);

public delegate void FilterSelectedEventHandler(object sender, FilterSelectedEventArgs e);

public delegate void SaveAccountEventHandler(object sender, AccountEventArgs e);

public delegate void SaveFilterEventHandler(object sender, SaveFilterEventArgs e);
