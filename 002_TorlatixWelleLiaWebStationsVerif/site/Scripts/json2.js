// JSON.parse and JSON.stringify are built into the browsers that the site supports.
