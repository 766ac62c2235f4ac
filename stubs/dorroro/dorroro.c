/*
 * Stand-in for the native drug-database engine (dorroro.dll) that 011_DorroRoDomain binds to.
 * It answers as the engine does on a machine where no drug database is installed: the product
 * line cannot be opened, GetProduct gets no handle and the error DATABASE_NOT_FOUND, so
 * Teltarex's initDorroRo keeps its local drug base. With no product line, no service, list or
 * object handle is ever given out, so the engine's other functions are never reached.
 */

/* Values of DorroRo.DorroRoError (011_DorroRoDomain/src/DorroRo/DorroRoError.cs). */
enum {
    DORRORO_SUBSCRIPTION_EXPIRED = 1,
    DORRORO_DATA_OBSOLETE = 2,
    DORRORO_DATABASE_NOT_FOUND = 3
};

/* ProductLine.GetProduct: returns the product-line handle, 0 with *error set on failure. */
int ProductLine_getProduct(int productLineId, int *error)
{
    (void)productLineId;
    if (error != 0)
        *error = DORRORO_DATABASE_NOT_FOUND;
    return 0;
}
